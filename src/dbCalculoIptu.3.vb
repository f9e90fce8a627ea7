Imports Arrecadacao.GlobalNFSe
Imports Arrecadacao.GlobaisNamespace

Partial Public Class dbCalculoIptu


    ''' <summary>
    ''' Calculates and saves the tax items of every active property selected for exercicio.
    ''' Selection works like this: cadastro alone picks one property, cadastro with cadastro1 picks
    ''' the inclusive range, and both empty pick all. A non-zero expediente is saved as an extra
    ''' item 99 per property after its ordinary items. Branches keyed on WkCodFirma switch between
    ''' rule sets. Any exception shows a message box, abandons the remaining properties and returns
    ''' "Erro".
    ''' </summary>
    Public Function Calcular(exercicio As Integer, cadastro As String, expediente As Decimal, cadastro1 As String)
        Try


            Dim inscricao As String = ""
            Dim wsql As String = ""
            ' The UFM value of the year is read once and reused for every property. It drives the
            ' fixed Fixo amounts for WkCodFirma 15 and the reference-value block, which is skipped
            ' entirely when this returns zero.
            WUfmCalc = VerificaUltimaUFMcalculo(exercicio)
            Dim WPostCad As String = ""
            Dim dsTabelas As DataSet = New DataSet
            Dim Contribuinte As Integer = 0
            Dim valortabela As Decimal = 0
            Dim xcadastro As Double = 0
            Dim tipoimovel As Integer = 0
            Dim wInscricao As String = ""
            Dim area_terreno As Decimal = 0
            Dim rateio_terreno As Decimal = 0
            Dim area_total As Decimal = 0
            Dim area_unidade As Decimal = 0
            Dim WCodSetor As Integer = 0
            Dim WSetor As Decimal = 0
            Dim WTipoConst As Integer = 0
            Dim WTestadaImovel As Decimal = 0
            Dim WTestadaTaxa As Decimal = 0
            Dim WPontos As Integer = 0
            Dim WFatorTopog As Decimal = 0
            Dim WFatorPedolog As Decimal = 0
            Dim WFatorFrente As Decimal = 0
            Dim WEstadoConservacao As Integer = 0
            Dim WCorrecao As String = ""
            Dim WItem As Integer = 0
            Dim WVenalCalculado As Decimal = 0
            Dim WAliquota As Decimal = 0
            ' These land-share values are declared once for the whole run and are not reset per
            ' item; v1 is reset per property. Only the tipo 3 and edificacao_terreno branches
            ' assign WFracaoTerrPermanentev1, so any later item of the property that reads it sees
            ' whatever those branches last left.
            Dim WFracaoTerrPermanentev1 As Decimal = 0
            Dim WFracaoTerrPermanentev2 As Decimal = 0
            Dim WCalc_vlrreferencia As String = ""
            Dim wValorRef As Decimal = 0
            Dim WPercentDesconto1 As Decimal = 0
            Dim WPercentDesconto2 As Decimal = 0
            Dim wVlrIsencao As String = ""
            Dim WSecao As String = ""
            Dim WFace As String = ""
            Dim WLogradouro As Integer = 0
            Dim WQuadra As String = ""
            Dim WCincoAnos As String = ""
            Dim WTributo As String = ""
            Dim WTestadaVermelha As String = ""
            Dim WSubPonto As Decimal = 0
            Dim WSubPonto2 As Decimal = 0
            Dim WIndSubPonto As String = ""
            Dim WPos As Decimal = 0
            Dim WItemVenal As String = ""
            Dim WCadastroPrincipal As Double = 0
            Dim WValorDesconto As Decimal = 0

            ' Called with only the kind 2 and the year, before any property is read. Every
            ' GravarInconsistencia call below uses the same kind and year.
            objGeral.DeletaRegistrosInconsistencia(2, exercicio)

            ' For WkCodFirma 19, a single-property request (cadastro alone, or both bounds equal)
            ' is widened. It then covers every property whose inscricao shares its first seven
            ' characters with that property's inscricao. WTestadaVermelha only flags this mode; if
            ' no inscricao is found it is cleared and the normal cadastro filter applies.
            If WkCodFirma = 19 Then
                If cadastro = cadastro1 Or (cadastro <> "" And cadastro1 = "") Then
                    WTestadaVermelha = "S"
                    wInscricao = BuscaInscricaoIPTU(exercicio, cadastro)
                    If wInscricao <> "" Then
                        wInscricao = Mid(wInscricao, 1, 7)
                    Else
                        WTestadaVermelha = ""
                    End If

                End If
            End If

            ' Only rows of the year whose inativo flag is not 'S' are selected, and a null flag
            ' counts as active. Ordering by cadastro makes the progress label and the saves
            ' advance in property order.
            wsql = "Select * from tb_cadastro_iptu where exercicio=@exercicio and (inativo <> 'S' or inativo is null)"
            If WTestadaVermelha = "" Then
                ' With cadastro empty no filter is added, so every active property of the year is
                ' calculated.
                If cadastro <> "" And cadastro1 = "" Then
                    wsql = wsql & " and cadastro=@cadastro"
                End If

                If cadastro <> "" And cadastro1 <> "" Then
                    wsql = wsql & " and cadastro>=@cadastro and cadastro<=@cadastro1"
                End If
            Else
                ' The seven-character prefix is matched in SQL, so every unit sharing it is loaded
                ' and calculated in this run.
                wsql = wsql & " and SUBSTRING(inscricao,1,7)=@inscricao"
            End If

            wsql = wsql & " order by cadastro"

            Dim ad = New System.Data.SqlClient.SqlDataAdapter(wsql, conn)
            ' The filters are passed as SQL parameters. The cadastro texts are bound as BigInt, so
            ' a non-numeric cadastro fails when the query runs and ends in the Catch.
            ad.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            ' The property query may run up to 120 seconds before it times out.
            ad.SelectCommand.CommandTimeout = 120
            If WTestadaVermelha = "" Then
                If cadastro <> "" Then
                    ad.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                End If

                If cadastro1 <> "" Then
                    ad.SelectCommand.Parameters.Add("@cadastro1", SqlDbType.BigInt).Value = cadastro1
                End If

            Else
                If wInscricao <> "" Then
                    ' @inscricao holds the seven-character prefix bound as BigInt, so the prefix
                    ' must be numeric text.
                    ad.SelectCommand.Parameters.Add("@inscricao", SqlDbType.BigInt).Value = wInscricao
                End If
            End If

            ad.Fill(dsTabelas)

            ' Each property is calculated on its own. Its columns are copied into the W* variables
            ' and checked for gaps, then every tax item of the year is evaluated against them, and
            ' finally the expediente item is added.
            For Each linha As DataRow In dsTabelas.Tables(0).Rows
                ' DoEvents lets the form repaint and respond during a long run. It is called again
                ' at the end of every property.
                My.Application.DoEvents()
                inscricao = ""
                WCorrecao = ""
                WFracaoTerrPermanentev1 = 0
                ' xcadastro is a Double converted implicitly from the text of the cadastro column.
                ' It is the key passed to every lookup, inconsistency record and save for this
                ' property.
                xcadastro = linha("cadastro").ToString

                ' Progress is shown on the label of FrmCalculoIptu. Refresh repaints it at once
                ' instead of waiting for the message loop.
                FrmCalculoIptu.lblcalculo.Visible = True
                FrmCalculoIptu.lblcalculo.Text = "Calculando Imóvel:  " & xcadastro
                FrmCalculoIptu.lblcalculo.Refresh()

                ' Every column below follows one rule: a null becomes 0 or an empty string. Any
                ' other value is converted from its text implicitly, so a value that does not
                ' parse as the target numeric type throws, and the Catch then ends the whole run,
                ' not just this property.
                If Not IsDBNull(linha("codigo_isencao")) Then
                    ' codigo_isencao feeds the exemption lookup in BuscaIsencao and decides how
                    ' expediente is charged. 0 means no exemption code.
                    Contribuinte = linha("codigo_isencao").ToString
                Else
                    Contribuinte = 0
                End If

                If Not IsDBNull(linha("codigo_tipoimovel")) Then
                    tipoimovel = linha("codigo_tipoimovel").ToString
                Else
                    tipoimovel = 0
                End If

                If Not IsDBNull(linha("inscricao")) Then
                    wInscricao = linha("inscricao").ToString
                Else
                    wInscricao = ""
                End If

                ' area_terreno and rateio_terreno can be rewritten later by item branches (terreno
                ' code 10, tipo 3, testada_fracao). Those new values persist for the remaining
                ' items of this property and are reloaded only for the next property.
                If Not IsDBNull(linha("terreno")) Then
                    area_terreno = linha("terreno").ToString
                Else
                    area_terreno = 0
                End If

                If Not IsDBNull(linha("fracao_terreno")) Then
                    rateio_terreno = linha("fracao_terreno").ToString
                Else
                    rateio_terreno = 0
                End If

                ' area_total (the built area) decides whether the property counts as built. It
                ' selects valor_predial over valor, sets WItemVenal to "P" instead of "T", and
                ' gates every building branch. area_unidade, when positive, replaces it in the
                ' per-unit calculations.
                If Not IsDBNull(linha("edificacao")) Then
                    area_total = linha("edificacao").ToString
                Else
                    area_total = 0
                End If

                If Not IsDBNull(linha("edificacao_unidade")) Then
                    area_unidade = linha("edificacao_unidade").ToString
                Else
                    area_unidade = 0
                End If

                If Not IsDBNull(linha("codigo_setor")) Then
                    WCodSetor = linha("codigo_setor").ToString
                Else
                    WCodSetor = 0
                End If

                If Not IsDBNull(linha("codigo_tipodeconstrucao")) Then
                    WTipoConst = linha("codigo_tipodeconstrucao").ToString
                Else
                    WTipoConst = 0
                End If

                If Not IsDBNull(linha("codigo_estadoconservacao")) Then
                    WEstadoConservacao = linha("codigo_estadoconservacao").ToString
                Else
                    WEstadoConservacao = 0
                End If

                ' testada_imovel feeds the square-root land formulas and the frontage-priced
                ' items. testada_taxa is the frontage used by testada_taxa items, which fall back
                ' to testada_imovel when it is zero.
                If Not IsDBNull(linha("testada_imovel")) Then
                    WTestadaImovel = linha("testada_imovel").ToString
                Else
                    WTestadaImovel = 0
                End If

                If Not IsDBNull(linha("testada_taxa")) Then
                    WTestadaTaxa = linha("testada_taxa").ToString
                Else
                    WTestadaTaxa = 0
                End If

                ' desconto_iptu applies to items of tipo 1 and 3, and desconto_tsu to tipo 2.
                ' desconto_valorvenal is a percentage taken off every computed value before its
                ' amount is derived.
                If Not IsDBNull(linha("desconto_iptu")) Then
                    WPercentDesconto1 = linha("desconto_iptu").ToString
                Else
                    WPercentDesconto1 = 0
                End If

                If Not IsDBNull(linha("desconto_tsu")) Then
                    WPercentDesconto2 = linha("desconto_tsu").ToString
                Else
                    WPercentDesconto2 = 0
                End If

                If Not IsDBNull(linha("desconto_valorvenal")) Then
                    WValorDesconto = linha("desconto_valorvenal").ToString
                Else
                    WValorDesconto = 0
                End If
                If Not IsDBNull(linha("topografia")) Then
                    WFatorTopog = linha("topografia").ToString
                Else
                    WFatorTopog = 0
                End If

                If Not IsDBNull(linha("pedologia")) Then
                    WFatorPedolog = linha("pedologia").ToString
                Else
                    WFatorPedolog = 0
                End If

                If Not IsDBNull(linha("frente")) Then
                    WFatorFrente = linha("frente").ToString
                Else
                    WFatorFrente = 0
                End If

                ' secao, face and codigo_logradouro locate the land price through BuscaSecaoFace
                ' in the terreno code 10 branch. quadra and codigo_logradouro do the same through
                ' BuscaQuadraLogradouro in code 15.
                If Not IsDBNull(linha("secao")) Then
                    WSecao = linha("secao").ToString
                Else
                    WSecao = ""
                End If

                If Not IsDBNull(linha("face")) Then
                    WFace = linha("face").ToString
                Else
                    WFace = ""
                End If

                If Not IsDBNull(linha("codigo_logradouro")) Then
                    WLogradouro = linha("codigo_logradouro").ToString
                Else
                    WLogradouro = 0
                End If

                If Not IsDBNull(linha("quadra")) Then
                    WQuadra = linha("quadra").ToString
                Else
                    WQuadra = ""
                End If

                ' For WkCodFirma 90, WCincoAnos is "S" when VerificaCincoAnos returns a positive
                ' count. It is read only in the WkCodFirma 90 rule that raises the rate of
                ' territorial terreno code "1 " items by 20%.
                If WkCodFirma = 90 Then
                    If VerificaCincoAnos(exercicio, linha("contribuinte"), xcadastro) > 0 Then
                        WCincoAnos = "S"
                    Else
                        WCincoAnos = ""
                    End If
                End If

                ' For WkCodFirma 11, zero topography, pedology or frente factors are only recorded
                ' as inconsistencies, and so is a zero taxa frontage on a built property. The
                ' calculation still runs, and in the code 7 branch a zero factor makes the land
                ' value zero.
                If WkCodFirma = 11 Then
                    If WFatorTopog = 0 Then
                        objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Topografia: " & WFatorTopog & "")
                    End If

                    If WFatorPedolog = 0 Then
                        objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Pedologia: " & WFatorPedolog & "")
                    End If

                    If WFatorFrente = 0 Then
                        objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Frente: " & WFatorFrente & "")
                    End If

                    If WTestadaTaxa = 0 And area_total > 0 Then
                        objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Testada Taxa do Imovel: " & WTestadaTaxa & "")
                    End If
                End If

                ' For WkCodFirma 90 the frente column is checked as the depth factor. The same
                ' value is compared with 30 later to cut the amount.
                If WkCodFirma = 90 Then
                    If WFatorFrente = 0 Then
                        objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Fator Profundidade: " & WFatorFrente & "")
                    End If

                End If
                ' These checks apply to every WkCodFirma. A property with no land area and no
                ' fraction is still processed, but the land branches then save a zero value.
                If area_terreno = 0 And rateio_terreno = 0 Then
                    objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Terreno: " & area_terreno & "")
                End If

                If WTestadaImovel = 0 Then
                    objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " Testada do Imovel: " & WTestadaImovel & "")
                End If

                ' For WkCodFirma 19, wInscricao is cut to seven characters. When VerificaInscricao
                ' returns a positive count, inscricao becomes "S". Results are then saved per
                ' inscricao with WCadastroPrincipal instead of per cadastro, items above 2 are
                ' skipped, and no expediente item is written.
                If WkCodFirma = 19 Then
                    wInscricao = Mid(wInscricao, 1, 7)
                    If VerificaInscricao(exercicio, wInscricao) > 0 Then
                        WCadastroPrincipal = BuscaCadastroPrincipal(exercicio, wInscricao)
                        inscricao = "S"
                    Else
                        inscricao = ""
                        WCadastroPrincipal = 0
                    End If
                End If
                ' For WkCodFirma 21, a built area above 0 and up to 60 forces exemption code 3,
                ' overriding codigo_isencao. BuscaIsencao is then called with 3, and expediente
                ' goes through the branch for Contribuinte above 1.
                If WkCodFirma = 21 Then
                    If area_total <> 0 And area_total <= 60 Then
                        Contribuinte = 3
                    End If
                End If

                ' The item list is reloaded for every property with the same year filter only, so
                ' every property sees the same items. The dataset is released at the end of the
                ' property.
                Dim dsTabelasItens As DataSet = New DataSet


                Dim wsqlv As String = "Select * from tb_itens_iptu where exercicio=@exercicio"
                Dim adtabela = New System.Data.SqlClient.SqlDataAdapter(wsqlv, conn)
                adtabela.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                adtabela.Fill(dsTabelasItens)

                ' Each item row is routed by its item name and the leading characters of
                ' tabela_calculo; several codes include a trailing space. A row matching no branch
                ' leaves the amount, value and pre-discount amount at 0, so it is not saved.
                For Each linhadois As DataRow In dsTabelasItens.Tables(0).Rows

                    ' Per-item results are reset here so nothing from the previous item leaks into
                    ' this one. WFracaoTerrPermanentev1/2, WCorrecao, WTestadaTaxa, WTestadaImovel
                    ' and the area variables are not reset and carry over between items.
                    WCalc_vlrreferencia = ""
                    WVenalCalculado = 0
                    valortabela = 0
                    WIndSubPonto = ""
                    WSubPonto = 0
                    WSubPonto2 = 0
                    WAliquota = 0
                    WItem = 0
                    WSetor = 0
                    wValorRef = 0

                    ' The tributo column is the item code. It is saved as the item number and
                    ' compared with fixed codes in the WkCodFirma rules below.
                    WItem = linhadois("tributo").ToString

                    ' WTributo is passed to the setor and construction price lookups, and compared
                    ' with "S" in the WkCodFirma 100 land reduction.
                    WTributo = VerificaUFM(exercicio, WItem)

                    ' Except under WkCodFirma 45, an item tied to a ponto_iptu is calculated only
                    ' when VerificaPonto returns "S" for this property. Otherwise control jumps to
                    ' the end of the item loop and nothing is saved. WkCodFirma 45 uses ponto_iptu
                    ' as a weight in the Fixo branch instead.
                    If WkCodFirma <> 45 Then
                        If Not IsDBNull(linhadois("ponto_iptu")) Then
                            If VerificaPonto(exercicio, xcadastro, linhadois("ponto_iptu")) <> "S" Then
                                GoTo 1000
                            End If
                        End If
                    End If

                    If WkCodFirma = 19 Then
                        If inscricao = "S" And WItem > 2 Then 'não calcula terreno e predial unidade para nenhum tributo
                            GoTo 1000
                        End If
                    End If


                    ' WItemVenal is "T" for a lot with no building and "P" otherwise. It picks
                    ' valor or valor_predial in the flat-price items and is passed to BuscaSetor.
                    If area_total = 0 Then
                        WItemVenal = "T"
                    Else
                        WItemVenal = "P"
                    End If

                    ' Terreno code 10 scales the lot by the building's share of the fraction. With
                    ' a 300 m2 lot, area_total 80 and a fraction of 200 from VerificaFracao,
                    ' area_terreno becomes 300 * 80 / 200 = 120. That scaled area stays in place
                    ' for the later items. A zero fraction raises a division error, which the
                    ' Catch turns into the end of the run.
                    If linhadois("item").ToString = "terreno" And Mid(linhadois("tabela_calculo"), 1, 2) = "10" Then
                        If area_terreno > 0 Then
                            rateio_terreno = VerificaFracao(exercicio, wInscricao)
                            If rateio_terreno <> area_total Then
                                area_terreno = area_terreno * (area_total / rateio_terreno)
                            End If
                            WSetor = BuscaSecaoFace(xcadastro, exercicio, WSecao, WFace, WLogradouro)
                            ' The value is the area times the section/face price.
                            ' CalculaPontosFatorTerreno then applies the property's point factors,
                            ' and the result is rounded to cents.
                            WVenalCalculado = area_terreno * WSetor
                            WVenalCalculado = CalculaPontosFatorTerreno(exercicio, xcadastro, WTipoConst, WVenalCalculado, area_terreno)
                            WVenalCalculado = Math.Round(WVenalCalculado, 2)

                            ' The rate depends on whether the property is built. The tax amount is
                            ' value times rate over 100, so a value of 90000 at rate 1.5 gives
                            ' 1350.00.
                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            ' The value discount lowers the value before the amount is derived, so
                            ' it reduces both the saved value and the tax: 100000 with a discount
                            ' of 10 becomes 90000.
                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)

                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)

                    End If

                    ' Code 11 edificacao: the building value is the unit area (or the total area
                    ' when there is no unit area) times the construction-type price.
                    ' CalculaPontosFator then adjusts it.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 2) = "11" Then 'por m2

                        If area_total > 0 Then
                            WSetor = BuscaTipoConstrucao(xcadastro, exercicio, WTipoConst, "", WTributo)
                            If area_unidade > 0 Then
                                WVenalCalculado = area_unidade * WSetor
                            Else
                                WVenalCalculado = area_total * WSetor
                            End If
                            WVenalCalculado = CalculaPontosFator(exercicio, xcadastro, WTipoConst, WVenalCalculado)

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            WVenalCalculado = Math.Round(WVenalCalculado, 2)

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            ' The amount adds WFracaoTerrPermanentev1 as this property's earlier
                            ' items left it.
                            ' Setting WCorrecao to "S" is what the WkCodFirma 62 checks read later
                            ' in this property.
                            WAliquota = Math.Round((WFracaoTerrPermanentev1 + WVenalCalculado) * valortabela / 100, 2)
                            WCorrecao = "S"

                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)

                    End If

                    ' Codes starting with 2 serve edificacao and edificacao_unidade. The unit area
                    ' is used only for edificacao_unidade rows that have one; edificacao rows
                    ' always use the total built area.
                    If (linhadois("item").ToString = "edificacao" Or linhadois("item").ToString = "edificacao_unidade") And Mid(linhadois("tabela_calculo"), 1, 1) = "2" Then 'm2 por andar

                        If area_total > 0 Then
                            WSetor = BuscaTipoConstrucao(xcadastro, exercicio, WTipoConst, "", WTributo)
                            If linhadois("item").ToString = "edificacao_unidade" And area_unidade > 0 Then
                                WVenalCalculado = Math.Round(area_unidade * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_total * WSetor, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            ' WkCodFirma 95 fixes the rate at 2 for tipoimovel 2, overriding the
                            ' table value.
                            If tipoimovel = 2 And WkCodFirma = 95 Then ' = a 2%
                                valortabela = 2
                            End If

                            ' For WkCodFirma 18 the building value is scaled by a fixed factor for
                            ' construction types 2, 4, 5 and 6. Other types keep the full value.
                            If WkCodFirma = 18 Then
                                If WTipoConst = 2 Then 'multi f
                                    WVenalCalculado = WVenalCalculado * 0.96875
                                End If

                                If WTipoConst = 4 Then 'multi v
                                    WVenalCalculado = WVenalCalculado * 0.967741935
                                End If

                                If WTipoConst = 5 Then 'server
                                    WVenalCalculado = WVenalCalculado * 0.964285714
                                End If

                                If WTipoConst = 6 Then 'inost
                                    WVenalCalculado = WVenalCalculado * 0.8333
                                End If
                            End If

                            ' Tipo 3 items add a land share whose root factor is sqrt(lot *
                            ' frontage / 25). A 300 m2 lot with a 12 m frontage gives sqrt(144) =
                            ' 12, and with a setor price of 50, WFracaoTerrPermanentev1 becomes
                            ' 600.
                            If linhadois("tipo").ToString = "3" Then
                                If area_terreno > 0 Then
                                    WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)
                                    Dim wFatorRaiz As Decimal = 0
                                    wFatorRaiz = Math.Sqrt(area_terreno * WTestadaImovel / 25)
                                    wFatorRaiz = Math.Round(wFatorRaiz, 2)
                                    WFracaoTerrPermanentev1 = Math.Round(wFatorRaiz * WSetor, 2)
                                    WFracaoTerrPermanentev2 = 0

                                    ' When the lot exceeds five times the built area, the excess
                                    ' land is taken out of the share in proportion. With a built
                                    ' area of 40 and a 300 m2 lot, the excess is 100, and v2 = 600
                                    ' / 300 * 100 = 200. rateio_terreno now holds that excess for
                                    ' the rest of this property.
                                    If (5 * area_total) < area_terreno Then
                                        rateio_terreno = area_terreno - (5 * area_total)
                                        WFracaoTerrPermanentev2 = Math.Round((WFracaoTerrPermanentev1 / area_terreno) * rateio_terreno, 2)
                                    End If
                                Else
                                    WFracaoTerrPermanentev1 = 0
                                End If

                                If WValorDesconto > 0 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                                End If

                                ' The amount is (building value + v1 - v2) * rate / 100.
                                ' Continuing the example, 50000 + 600 - 200 = 50400 at rate 1
                                ' gives 504.00. The value discount above touches only the building
                                ' value, not the land share.
                                WAliquota = Math.Round(((WVenalCalculado + (WFracaoTerrPermanentev1 - WFracaoTerrPermanentev2)) * valortabela) / 100, 2)

                            Else
                                If WValorDesconto > 0 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                                End If

                                WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)

                                ' For WkCodFirma 90, a frente of 30 or more cuts the amount to 80%
                                ' for built properties and to 60% for lots.
                                If WkCodFirma = 90 Then
                                    If WFatorFrente >= 30 Then ' 30 metros ou mais
                                        If WItemVenal = "P" Then
                                            WAliquota = Math.Round(WAliquota * 0.8, 2)
                                        Else
                                            WAliquota = Math.Round(WAliquota * 0.6, 2)
                                        End If

                                    End If
                                End If
                            End If

                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)

                    End If

                    ' Code "2 " edificacao_terreno: the building value and the land value (lot
                    ' times setor price) are both discounted, then compared. If the building is
                    ' worth at least the land, only the difference is taxed and saved: 80000
                    ' against 30000 taxes 50000. Otherwise the sum is taxed, the building value is
                    ' saved unchanged, and WCorrecao becomes "S".
                    If linhadois("item").ToString = "edificacao_terreno" And Mid(linhadois("tabela_calculo"), 1, 2) = "2 " Then 'por m2
                        If area_total > 0 Then
                            WSetor = BuscaTipoConstrucao(xcadastro, exercicio, WTipoConst, "", WTributo)

                            If area_unidade > 0 Then
                                WVenalCalculado = Math.Round(area_unidade * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_total * WSetor, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            If area_terreno > 0 Then
                                WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)
                                WFracaoTerrPermanentev1 = Math.Round(area_terreno * WSetor, 2)

                                If WValorDesconto > 0 Then
                                    WFracaoTerrPermanentev1 = Math.Round(WFracaoTerrPermanentev1 - ((WFracaoTerrPermanentev1 * WValorDesconto) / 100), 2)
                                End If

                            Else
                                WFracaoTerrPermanentev1 = 0
                            End If

                            If WVenalCalculado >= WFracaoTerrPermanentev1 Then
                                WAliquota = Math.Round(((WVenalCalculado - WFracaoTerrPermanentev1) * valortabela / 100), 2)
                                WVenalCalculado = WVenalCalculado - WFracaoTerrPermanentev1
                                WCorrecao = ""
                            Else
                                WAliquota = Math.Round((WFracaoTerrPermanentev1 + WVenalCalculado) * valortabela / 100, 2)
                                WCorrecao = "S"
                            End If

                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)

                        ' For WkCodFirma 62, when the sum was taxed, the land value is saved as
                        ' territorial here. WCorrecao "S" then makes the next terreno code "1 "
                        ' item of this property save nothing.
                        If WCorrecao = "S" And WkCodFirma = 62 Then
                            GravarVenalTerritorial(exercicio, xcadastro, WFracaoTerrPermanentev1)
                        End If

                    End If

                    ' edificacao_unidade with no code is a flat price per m2: the amount is the
                    ' area (unit area first) times valor_predial. No value is computed or saved as
                    ' venal.
                    If linhadois("item").ToString = "edificacao_unidade" And Mid(linhadois("tabela_calculo"), 1, 1) = "" Then 'tabelada
                        WSetor = linhadois("valor_predial")
                        If area_unidade > 0 Then
                            WAliquota = Math.Round(area_unidade * WSetor, 2)
                        Else
                            WAliquota = Math.Round(area_total * WSetor, 2)
                        End If

                    End If

                    ' Code "8 " starts from the construction-type price per m2. It then applies,
                    ' in order: the sub-point factor for WkCodFirma 19, 17 and 16, the
                    ' conservation factor, the yearly phase-in for WkCodFirma 110, the value
                    ' discount, and the rate.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 2) = "8 " Then ' tabelada deparatametntel
                        If area_total > 0 Then
                            WSetor = BuscaTipoConstrucao(xcadastro, exercicio, WTipoConst, "", WTributo)
                            If area_unidade > 0 Then
                                WVenalCalculado = Math.Round(area_unidade * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_total * WSetor, 2)
                            End If
                            ' Four sub-points ("revs. externo", "piso", "cobertura", "estrutura")
                            ' each take the three-digit group at WPos = 3 * WTipoConst - 2 from
                            ' their index text. Type 1 reads characters 1-3 and type 3 reads 7-9;
                            ' types outside 1 to 7 add nothing. Each group is divided by 100 (a
                            ' group of 095 adds 0.95), the groups are summed, and a non-zero sum
                            ' multiplies the value.
                            If WkCodFirma = 19 Or WkCodFirma = 17 Or WkCodFirma = 16 Then
                                WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 1)
                                If WSubPonto = 0 Then
                                    ' A sub-point of 0 jumps to label 100, skipping the remaining
                                    ' sub-points and the multiplication. The value then keeps no
                                    ' sub-point factor at all, while the conservation factor still
                                    ' applies.
                                    GoTo 100
                                End If
                                WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "revs. externo")
                                WPos = ((3 * WTipoConst) - 2)
                                If WIndSubPonto <> "0" And WPos > 0 And WPos < 22 Then
                                    WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                End If

                                WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 2)
                                If WSubPonto = 0 Then
                                    GoTo 100
                                End If
                                WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "piso")
                                If WIndSubPonto <> "0" And WPos > 0 And WPos < 22 Then
                                    WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                End If

                                WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 3)
                                If WSubPonto = 0 Then
                                    GoTo 100
                                End If
                                WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "cobertura")
                                If WIndSubPonto <> "0" And WPos > 0 And WPos < 22 Then
                                    WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                End If

                                WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 4)
                                If WSubPonto = 0 Then
                                    GoTo 100
                                End If
                                WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "estrutura")
                                If WIndSubPonto <> "0" And WPos > 0 And WPos < 22 Then
                                    WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                End If

                                If WSubPonto2 <> 0 Then
                                    WVenalCalculado = Math.Round((WVenalCalculado * WSubPonto2), 2)
                                End If
                            End If

100:
                            ' BuscaEstConser gives the factor for the conservation state. A factor
                            ' of 0 or below leaves the value unchanged.
                            WSetor = BuscaEstConser(xcadastro, exercicio, WEstadoConservacao)
                            If WSetor > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado * WSetor, 2)
                            End If

                            ' WkCodFirma 110 phases the value in by year: 30% in 2022, rising to
                            ' 90% in 2027, and the full value from 2028. Years before 2022 keep
                            ' the full value, and the same ladder is repeated in the terreno code
                            ' "1 " branch.
                            If WkCodFirma = 110 Then

                                If exercicio = 2022 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.3, 2)
                                End If

                                If exercicio = 2023 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.5, 2)
                                End If

                                If exercicio = 2024 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.6, 2)
                                End If

                                If exercicio = 2025 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.7, 2)
                                End If

                                If exercicio = 2026 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.8, 2)
                                End If

                                If exercicio = 2027 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.9, 2)
                                End If

                                If exercicio >= 2028 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 1, 2)
                                End If

                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)

                        Else
                            WVenalCalculado = 0
                        End If

200:
                        ' The value is saved against the seven-character inscricao when the
                        ' WkCodFirma 19 grouping is active, otherwise against cadastro. The save
                        ' also runs with a zero value when there is no built area.
                        If inscricao = "" Then
                            GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)
                        Else
                            GravarVenalPredialInscricao(exercicio, wInscricao, WVenalCalculado)
                        End If

                    End If

                    ' Code "9 " passes the total area to the price lookup as well, so the price
                    ' per m2 can depend on building size. For WkCodFirma 19, 17 and 20 the
                    ' sub-point sum is applied as in code "8 ". A construction type of 0 or below
                    ' is recorded as an inconsistency and gets no sub-point factor.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 2) = "9 " Then 'por m2 e especie de cada andar
                        If area_total > 0 Then
                            WSetor = BuscaTipoConstrucaoMetragem(xcadastro, exercicio, WTipoConst, "", area_total, WTributo)
                            If area_unidade > 0 Then
                                WVenalCalculado = Math.Round(area_unidade * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_total * WSetor, 2)
                            End If
                            If WkCodFirma = 19 Or WkCodFirma = 17 Or WkCodFirma = 20 Then
                                If WTipoConst > 0 Then
                                    WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 1)
                                    WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "revs. externo")
                                    If WIndSubPonto <> "0" Then
                                        WPos = ((3 * WTipoConst) - 2)
                                        WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                    End If

                                    WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 2)
                                    WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "piso")
                                    If WIndSubPonto <> "0" Then
                                        WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                    End If

                                    WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 3)
                                    WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "cobertura")
                                    If WIndSubPonto <> "0" Then
                                        WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                    End If

                                    WSubPonto = ValorSubPontos(WkExercicio, xcadastro, 4)
                                    WIndSubPonto = ValorIndiceInterno(WkExercicio, xcadastro, WSubPonto, "estrutura")
                                    If WIndSubPonto <> "0" Then
                                        WSubPonto2 = WSubPonto2 + (Mid(WIndSubPonto, WPos, 3) / 100)
                                    End If

                                    If WSubPonto2 <> 0 Then
                                        WVenalCalculado = Math.Round(WVenalCalculado * WSubPonto2, 2)
                                    End If

                                Else
                                    objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " tipo de construcao inválido: " & WTipoConst & "")
                                End If
                            End If

                            WSetor = BuscaEstConser(xcadastro, exercicio, WEstadoConservacao)
                            If WSetor > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado * WSetor, 2)
                            End If


                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)

                        Else
                            WVenalCalculado = 0
                        End If

                        If inscricao = "" Then
                            GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)
                        Else
                            GravarVenalPredialInscricao(exercicio, wInscricao, WVenalCalculado)
                        End If

                    End If


                    ' Code "16 " compares three characters, so it matches only "16" followed by a
                    ' space. The value takes the conservation factor, then the correction-point
                    ' sum, then the multiplier-point sum, each only when positive.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 3) = "16 " Then 'tabelada
                        If area_total > 0 Then
                            WSetor = BuscaTipoConstrucao(xcadastro, exercicio, WTipoConst, "", WTributo)
                            If area_unidade > 0 Then
                                WVenalCalculado = Math.Round(area_unidade * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_total * WSetor, 2)
                            End If

                            WSetor = BuscaEstConser(xcadastro, exercicio, WEstadoConservacao)
                            If WSetor > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado * WSetor, 2)
                            End If

                            WSubPonto2 = SomaPontosCorrecao(exercicio, xcadastro)
                            If WSubPonto2 > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado * WSubPonto2, 2)
                            End If

                            WSubPonto2 = SomaPontosMultiplica(exercicio, xcadastro)
                            If WSubPonto2 > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado * WSubPonto2, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)

                        Else
                            WVenalCalculado = 0
                        End If

                        If inscricao = "" Then
                            GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)
                        Else
                            GravarVenalPredialInscricao(exercicio, wInscricao, WVenalCalculado)
                        End If

                    End If

                    ' Code "3 " chooses the price by the property's point total. A zero total is
                    ' recorded as an inconsistency, but the calculation continues with it.
                    ' WkCodFirma 13 looks the price up with the construction type and points; the
                    ' others pass type 1 with the points. The total built area is always used
                    ' here.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 2) = "3 " Then 'por ponto
                        If area_total > 0 Then
                            WPontos = SomaPontos(exercicio, xcadastro)

                            If WPontos = 0 Then
                                If WkCodFirma = 62 Then
                                    If WPontos < 13 Then
                                        objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " soma de pontos: " & WPontos & "")
                                    End If
                                Else
                                    objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " soma de pontos: " & WPontos & "")
                                End If
                            End If

                            If WkCodFirma = 13 Then
                                WSetor = BuscaTipoConstrucaoPontos(xcadastro, exercicio, WTipoConst, WPontos)
                            Else
                                WSetor = BuscaTipoConstrucao(xcadastro, exercicio, 1, WPontos, WTributo)
                            End If

                            WVenalCalculado = Math.Round(area_total * WSetor, 2)

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)
                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)

                    End If

                    ' Code 12 follows the same point-based pattern, but the price comes from
                    ' BuscaTipoConstrucaoExercPonto, which takes no construction type.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 2) = "12" Then 'por ponto/sobreloja - centro comercial
                        If area_total > 0 Then
                            WPontos = SomaPontos(exercicio, xcadastro)

                            If WPontos = 0 Then
                                objGeral.GravarInconsistencia(2, exercicio, xcadastro, "Exercicio: " & exercicio & " soma de pontos: " & WPontos & "")
                            End If

                            WSetor = BuscaTipoConstrucaoExercPonto(xcadastro, exercicio, WPontos)

                            WVenalCalculado = Math.Round(area_total * WSetor, 2)

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)

                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalPredial(exercicio, xcadastro, WVenalCalculado)

                    End If

                    ' Terreno or fracao_terreno code 11: normally the fraction area, when
                    ' positive, replaces the lot area. For WkCodFirma 201 the lot value is
                    ' multiplied by the fraction instead: 400 m2 at 100 gives 40000, and a
                    ' fraction of 0.5 gives 20000. CalculaPontosFatorTerreno then applies the land
                    ' point factors.
                    If (linhadois("item").ToString = "terreno" Or linhadois("item").ToString = "fracao_terreno") And Mid(linhadois("tabela_calculo"), 1, 2) = "11" Then 'm2
                        If area_terreno > 0 Then
                            WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)

                            If WkCodFirma = 201 Then ' fração é a quadra que é divisa por 360 parte
                                WVenalCalculado = Math.Round(area_terreno * WSetor, 2)

                                If rateio_terreno > 0 Then
                                    WVenalCalculado = WVenalCalculado * rateio_terreno
                                End If

                            Else
                                If rateio_terreno > 0 Then
                                    WVenalCalculado = Math.Round(rateio_terreno * WSetor, 2)
                                Else
                                    WVenalCalculado = Math.Round(area_terreno * WSetor, 2)
                                End If
                            End If

                            WVenalCalculado = CalculaPontosFatorTerreno(exercicio, xcadastro, WTipoConst, WVenalCalculado, area_terreno)

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)
                        Else
                            WVenalCalculado = 0
                        End If

                        If inscricao = "" Then
                            GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)
                        Else
                            GravarVenalTerritorialInscricao(exercicio, wInscricao, WVenalCalculado)
                        End If

                    End If

                    ' Code 15 prices the land per m2 by block and street through
                    ' BuscaQuadraLogradouro, using the fraction area first and no point factors.
                    If (linhadois("item").ToString = "terreno" Or linhadois("item").ToString = "fracao_terreno") And Mid(linhadois("tabela_calculo"), 1, 2) = "15" Then 'puro, m2
                        If area_terreno > 0 Then
                            WSetor = BuscaQuadraLogradouro(xcadastro, exercicio, WQuadra, WLogradouro, WTributo)

                            If rateio_terreno > 0 Then
                                WVenalCalculado = Math.Round(rateio_terreno * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_terreno * WSetor, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)
                        Else
                            WVenalCalculado = 0
                        End If

                        If inscricao = "" Then
                            GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)
                        Else
                            GravarVenalTerritorialInscricao(exercicio, wInscricao, WVenalCalculado)
                        End If

                    End If

                    ' Code 14 sets the value to sqrt(area * frontage / 25) * setor price, using
                    ' the fraction area when it is positive. A fraction of 100 with a 9 m frontage
                    ' gives sqrt(36) = 6, and at a price of 40 the value is 240.
                    If (linhadois("item").ToString = "terreno" Or linhadois("item").ToString = "fracao_terreno") And Mid(linhadois("tabela_calculo"), 1, 2) = "14" Then 'testada m2 taxa
                        If area_terreno > 0 Then
                            WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)

                            If rateio_terreno > 0 Then
                                WVenalCalculado = Math.Round(Math.Sqrt((rateio_terreno * WTestadaImovel) / 25) * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(Math.Sqrt((area_terreno * WTestadaImovel) / 25) * WSetor, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)
                        Else
                            WVenalCalculado = 0
                        End If

                        If inscricao = "" Then
                            GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)
                        Else
                            GravarVenalTerritorialInscricao(exercicio, wInscricao, WVenalCalculado)
                        End If

                    End If

                    ' Code "1 " takes the area (fraction first) times the setor price. It then
                    ' applies several WkCodFirma reductions in order, then the value discount and
                    ' the rate.
                    If (linhadois("item").ToString = "terreno" Or linhadois("item").ToString = "fracao_terreno") And Mid(linhadois("tabela_calculo"), 1, 2) = "1 " Then 'm2 taxa

                        If area_terreno > 0 Then
                            WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)
                            If rateio_terreno > 0 Then
                                WVenalCalculado = Math.Round(rateio_terreno * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round(area_terreno * WSetor, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            ' WkCodFirma 15 reduces large lots by band, testing the highest band
                            ' first, so only one band applies. Above 20000 m2 the lot keeps 10% of
                            ' its value, above 10000 it keeps 25%, and above 2000 it keeps half.
                            If WkCodFirma = 15 And area_terreno > 20000 Then
                                WVenalCalculado = WVenalCalculado - Math.Round((WVenalCalculado * 90) / 100, 2)
                            Else
                                If WkCodFirma = 15 And area_terreno > 10000 Then
                                    WVenalCalculado = WVenalCalculado - Math.Round((WVenalCalculado * 75) / 100, 2)
                                Else
                                    If WkCodFirma = 15 And area_terreno > 2000 Then
                                        WVenalCalculado = Math.Round(WVenalCalculado / 2, 2)
                                    End If
                                End If
                            End If

                            ' For WkCodFirma 100 with WTributo "S", these Ifs are not exclusive,
                            ' so the factors stack. A 6000 m2 lot gets 0.75, 0.85 and 0.95 in
                            ' turn, about 60.6% of its value, with each step rounded to cents. A
                            ' lot above 30000 m2 gets all five factors.
                            If WkCodFirma = 100 And area_terreno > 1000 And WTributo = "S" Then
                                If area_terreno > 30000 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.3, 2)
                                End If
                                If area_terreno > 10000 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.6, 2)
                                End If
                                If area_terreno > 5000 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.75, 2)
                                End If
                                If area_terreno > 2000 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.85, 2)
                                End If
                                If area_terreno > 1000 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.95, 2)
                                End If
                            End If

                            If WkCodFirma = 110 Then

                                If exercicio = 2022 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.3, 2)
                                End If

                                If exercicio = 2023 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.5, 2)
                                End If

                                If exercicio = 2024 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.6, 2)
                                End If

                                If exercicio = 2025 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.7, 2)
                                End If

                                If exercicio = 2026 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.8, 2)
                                End If

                                If exercicio = 2027 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 0.9, 2)
                                End If

                                If exercicio >= 2028 Then
                                    WVenalCalculado = Math.Round(WVenalCalculado * 1, 2)
                                End If

                            End If

                            ' WkCodFirma 90 raises the rate by 20% for lots with WCincoAnos "S": a
                            ' rate of 1.00 becomes 1.20.
                            If WkCodFirma = 90 Then
                                If WItemVenal = "T" Then 'territorial
                                    If WCincoAnos = "S" Then 'urbano
                                        valortabela = Math.Round(((valortabela * 20) / 100) + valortabela, 2)
                                    End If
                                End If
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)

                            ' This is the same frente cut as in the building branch, applied to
                            ' the finished amount.
                            If WkCodFirma = 90 Then
                                If WFatorFrente >= 30 Then ' 30 metros ou mais
                                    If WItemVenal = "P" Then
                                        WAliquota = Math.Round(WAliquota * 0.8, 2)
                                    Else
                                        WAliquota = Math.Round(WAliquota * 0.6, 2)
                                    End If

                                End If
                            End If

                        Else
                            WVenalCalculado = 0
                        End If

                        ' For WkCodFirma 62, when an earlier building item of this property set
                        ' WCorrecao, this item is zeroed and not saved. Resetting WCorrecao keeps
                        ' that effect from reaching later items and properties.
                        If WCorrecao = "S" And WkCodFirma = 62 Then
                            WAliquota = 0
                            WVenalCalculado = 0
                            WSetor = 0
                            WCorrecao = ""
                        Else
                            If inscricao = "" Then
                                GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)
                            Else
                                GravarVenalTerritorialInscricao(exercicio, wInscricao, WVenalCalculado)
                            End If
                        End If
3:
                    End If

                    ' Code 7 multiplies the lot area by the setor price, then by the topography,
                    ' pedology and frente factors. Any factor at 0 makes the value 0.
                    If linhadois("item").ToString = "terreno" And Mid(linhadois("tabela_calculo"), 1, 1) = "7" Then 'Valor venal conforme planta valores
                        If area_terreno > 0 Then
                            WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)

                            WVenalCalculado = Math.Round(area_terreno * WSetor, 2)
                            WVenalCalculado = Math.Round(WVenalCalculado * WFatorTopog * WFatorPedolog * WFatorFrente, 2)

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)

                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)

                    End If

                    ' Terreno_Proporcional_Unid: when a unit area is recorded and differs from the total, the
                    ' lot is cut to the unit's share, a percentage rounded to cents. A unit of 50
                    ' out of 200 gives 25%, so a 400 m2 lot counts as 100 m2.
                    If linhadois("item").ToString = "Terreno_Proporcional_Unid" And Mid(linhadois("tabela_calculo"), 1, 1) = "1" Then 'm2 p/ área especial unidade
                        If area_terreno > 0 Then
                            WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)
                            If area_unidade > 0 And area_total <> area_unidade Then
                                Dim wArea_unid_per As Decimal = 0
                                Dim wArea_terreno_per As Decimal = 0
                                wArea_unid_per = Math.Round(((area_unidade * 100) / area_total), 2)
                                wArea_terreno_per = (area_terreno / 100) * wArea_unid_per
                                WVenalCalculado = Math.Round(wArea_terreno_per * WSetor, 2)
                            Else
                                WVenalCalculado = Math.Round((area_terreno * WSetor), 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If tipoimovel = 2 And WkCodFirma = 95 Then ' = a 2%
                                valortabela = 2
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round(WVenalCalculado * valortabela / 100, 2)
                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)
                    End If

                    ' Code 4 sets the value to the rounded sqrt(lot * frontage / 25) times the
                    ' setor price. For a 100 m2 lot with a 4 m frontage, that is 4 times the
                    ' price.
                    If linhadois("item").ToString = "terreno" And Mid(linhadois("tabela_calculo"), 1, 1) = "4" Then 'testada terreno taxa
                        If area_terreno > 0 Then
                            WSetor = BuscaSetor(xcadastro, exercicio, WCodSetor, WItemVenal, WTributo)

                            Dim wFatorRaiz As Decimal = 0
                            wFatorRaiz = Math.Sqrt((area_terreno * WTestadaImovel) / 25)
                            wFatorRaiz = Math.Round(wFatorRaiz, 2)
                            WVenalCalculado = Math.Round(wFatorRaiz * WSetor, 2)

                            If rateio_terreno > 0 Then
                                wFatorRaiz = Math.Sqrt((rateio_terreno * WTestadaImovel) / 25)
                                wFatorRaiz = Math.Round(wFatorRaiz, 2)
                                WFracaoTerrPermanentev2 = Math.Round(wFatorRaiz * WSetor, 2)
                            End If

                            If area_total > 0 Then
                                valortabela = linhadois("valor_predial")
                            Else
                                valortabela = linhadois("valor")
                            End If

                            If WValorDesconto > 0 Then
                                WVenalCalculado = Math.Round(WVenalCalculado - ((WVenalCalculado * WValorDesconto) / 100), 2)
                            End If

                            WAliquota = Math.Round((WVenalCalculado * valortabela) / 100, 2)
                        Else
                            WVenalCalculado = 0
                        End If

                        GravarVenalTerritorial(exercicio, xcadastro, WVenalCalculado)
                    End If

                    ' testada_imovel with no code charges the frontage in metres times the item
                    ' price: valor for lots, valor_predial for built properties. No value is
                    ' produced, so only the amount reaches Gravar.
                    If linhadois("item").ToString = "testada_imovel" And Mid(linhadois("tabela_calculo"), 1, 1) = "" And (linhadois("valor") <> 0 Or linhadois("valor_predial") <> 0) Then 'valor reais por testada
                        If WItemVenal = "T" Then
                            WSetor = linhadois("valor")
                        Else
                            WSetor = linhadois("valor_predial")
                        End If

                        If WTestadaImovel > 0 And WSetor > 0 Then
                            WAliquota = Math.Round(WTestadaImovel * WSetor, 2)
                            WVenalCalculado = 0
                        Else
                            WVenalCalculado = 0
                            WAliquota = 0
                        End If
                    End If

                    ' testada_taxa uses the taxa frontage, falling back to the property frontage
                    ' when it is zero. That fallback replaces WTestadaTaxa for the remaining
                    ' items. With code 13 the amount is then multiplied by the fraction when
                    ' positive.
                    If linhadois("item").ToString = "testada_taxa" And (Mid(linhadois("tabela_calculo"), 1, 1) = "" Or Mid(linhadois("tabela_calculo"), 1, 2) = "13") And (linhadois("valor") <> 0 Or linhadois("valor_predial") <> 0) Then 'testada terreno taxa metragem ou testada em m2
                        If WItemVenal = "T" Then
                            WSetor = linhadois("valor")
                        Else
                            WSetor = linhadois("valor_predial")
                        End If

                        If WTestadaTaxa = 0 And WTestadaImovel > 0 Then
                            WTestadaTaxa = WTestadaImovel
                        End If

                        If WTestadaTaxa > 0 And WSetor > 0 Then
                            WAliquota = Math.Round(WTestadaTaxa * WSetor, 2)
                            WVenalCalculado = 0
                        Else
                            WVenalCalculado = 0
                            WAliquota = 0
                        End If

                        If Mid(linhadois("tabela_calculo"), 1, 2) = "13" Then
                            If rateio_terreno > 0 Then
                                WAliquota = Math.Round(WAliquota * rateio_terreno, 2)
                            End If
                        End If
                    End If

                    ' testada_fracao lets the taxa frontage, if set, replace the property
                    ' frontage. That frontage is then scaled by area_total over the fraction from
                    ' VerificaFracao: frontage 10, area_total 60 and fraction 120 give 5 m.
                    ' WTestadaImovel and rateio_terreno stay changed for the later items.
                    If linhadois("item").ToString = "testada_fracao" And (Mid(linhadois("tabela_calculo"), 1, 1) = "") And (linhadois("valor") <> 0 Or linhadois("valor_predial") <> 0) Then 'testada fração = área do imóvel 
                        If WItemVenal = "T" Then
                            WSetor = linhadois("valor")
                        Else
                            WSetor = linhadois("valor_predial")
                        End If

                        If WTestadaTaxa > 0 Then
                            WTestadaImovel = WTestadaTaxa
                        End If

                        If WTestadaImovel > 0 And WSetor > 0 Then
                            rateio_terreno = VerificaFracao(exercicio, wInscricao)

                            If rateio_terreno <> area_total Then
                                WTestadaImovel = WTestadaImovel * (area_total / rateio_terreno)
                            End If

                            WAliquota = Math.Round(WTestadaImovel * WSetor, 2)
                            WVenalCalculado = 0
                        Else
                            WVenalCalculado = 0
                            WAliquota = 0
                        End If

                    End If

                    ' edificacao with no code charges a flat price per m2 from valor_predial,
                    ' using the unit area first. Only the amount is produced.
                    If linhadois("item").ToString = "edificacao" And Mid(linhadois("tabela_calculo"), 1, 1) = "" And (linhadois("valor") <> 0 Or linhadois("valor_predial") <> 0) Then 'm2 tabelada, em uma inscrição, tem que informar o cadastro 
                        If area_total > 0 Then
                            WSetor = linhadois("valor_predial")
                            If area_unidade > 0 Then
                                WAliquota = Math.Round(area_unidade * WSetor, 2)
                            Else
                                WAliquota = Math.Round(area_total * WSetor, 2)
                            End If
                            WVenalCalculado = 0
                        Else
                            WVenalCalculado = 0
                            WAliquota = 0
                        End If
                    End If

                    ' Code 5 edificacao_unidade charges valor times the index from
                    ' BuscaIndiceMunicipio times the area. For example, valor 2, an index of 3.5
                    ' and 80 m2 give 560.00.
                    If linhadois("item").ToString = "edificacao_unidade" And Mid(linhadois("tabela_calculo"), 1, 1) = "5" And linhadois("valor") <> 0 Then 'm2 edific com indice municipal
                        Dim xValorIndiceMun As Decimal = 0
                        xValorIndiceMun = BuscaIndiceMunicipio(exercicio)

                        If area_total > 0 Then
                            WSetor = linhadois("valor")
                            If area_unidade > 0 Then
                                WAliquota = Math.Round(((WSetor * xValorIndiceMun) * area_unidade), 2)
                            Else
                                WAliquota = Math.Round(((WSetor * xValorIndiceMun) * area_total), 2)
                            End If
                            WVenalCalculado = 0
                        Else
                            WVenalCalculado = 0
                            WAliquota = 0
                        End If
                    End If

                    ' For WkCodFirma 15, Fixo items on built properties are fixed multiples of the
                    ' year's UFM, chosen by property type and setor. With a UFM of 50, a type 2
                    ' (or 0) property in setor 2 pays 6 * 50 = 300. Other combinations leave the
                    ' amount at 0.
                    If WkCodFirma = 15 Then
                        If linhadois("item").ToString = "Fixo" Then
                            WVenalCalculado = 0
                            If area_total > 0 And (tipoimovel = 2 Or tipoimovel = 0) And WCodSetor = 2 Then
                                WAliquota = Math.Round(6 * WUfmCalc, 2)
                                WVenalCalculado = 0
                                WSetor = Math.Round(6 * WUfmCalc, 2)
                            End If

                            If area_total > 0 And (tipoimovel = 2 Or tipoimovel = 0) And WCodSetor = 1 Then
                                WAliquota = Math.Round(7 * WUfmCalc, 2)
                                WVenalCalculado = 0
                                WSetor = Math.Round(7 * WUfmCalc, 2)
                            End If

                            If area_total > 0 And tipoimovel >= 3 And WCodSetor = 2 Then
                                WAliquota = Math.Round(9 * WUfmCalc, 2)
                                WVenalCalculado = 0
                                WSetor = Math.Round(9 * WUfmCalc, 2)
                            End If

                            If area_total > 0 And tipoimovel >= 3 And WCodSetor = 1 Then
                                WAliquota = Math.Round(11 * WUfmCalc, 2)
                                WVenalCalculado = 0
                                WSetor = Math.Round(11 * WUfmCalc, 2)
                            End If
                        End If
                    Else
                        If linhadois("item").ToString = "Fixo" Then
                            ' Under WkCodFirma 45, a Fixo item tied to a ponto_iptu charges the
                            ' sub-point weight times valor_predial.
                            If Not IsDBNull(linhadois("ponto_iptu")) And WkCodFirma = 45 Then ' ponto igual a sub ponto recebe esse valor + ufm
                                Dim WPesoSubPonto As Integer = BuscaPesoSubPonto(exercicio, xcadastro, linhadois("ponto_iptu"))
                                WAliquota = WPesoSubPonto * linhadois("valor_predial")
                                WVenalCalculado = 0
                                WSetor = WPesoSubPonto * linhadois("valor_predial")
                            Else
                                ' Other Fixo items charge valor for lots and valor_predial for
                                ' built properties. WSetor carries the same figure to Gravar.
                                If WItemVenal = "T" Then
                                    WAliquota = linhadois("valor")
                                    WVenalCalculado = 0
                                    WSetor = linhadois("valor")
                                Else
                                    WAliquota = linhadois("valor_predial")
                                    WVenalCalculado = 0
                                    WSetor = linhadois("valor_predial")
                                    ' For WkCodFirma 11 from WkExercicio 2025, types 2 and 3
                                    ' change only the WSetor figure passed to Gravar; the amount
                                    ' stays valor_predial.
                                    If WkCodFirma = 11 And WkExercicio >= 2025 Then
                                        If tipoimovel = 2 Then
                                            WSetor = 180
                                        End If
                                        If tipoimovel = 3 Then
                                            WSetor = 228
                                        End If
                                    End If
                                End If
                            End If
                        End If

                    End If

                    ' terreno\edificacao with no code charges a flat amount when the relevant area
                    ' is 50 m2 or less. Larger areas pay the area times a rate chosen by
                    ' WItemVenal and tipoimovel: a type 3 building of 80 m2 pays 80 * 1.42 =
                    ' 113.60.
                    If linhadois("item").ToString = "terreno\edificacao" And Mid(linhadois("tabela_calculo"), 1, 1) = "" Then
                        Dim wArea As Decimal = 0
                        WAliquota = 0
                        If WItemVenal = "T" Then
                            'area_total devido através da área do terreno
                            wArea = area_terreno
                            If area_terreno <= 50 Then
                                WAliquota = 0.15
                            Else
                                WSetor = 0.85
                            End If

                        Else
                            wArea = area_total
                            If tipoimovel = 3 Then
                                If area_total <= 50 Then
                                    WAliquota = 0.25
                                Else
                                    WSetor = 1.42
                                End If
                            Else
                                If tipoimovel = 2 Or tipoimovel = 4 Then
                                    If area_total <= 50 Then
                                        WAliquota = 0.35
                                    Else
                                        WSetor = 1.98
                                    End If
                                Else
                                    If area_total <= 50 Then
                                        WAliquota = 4
                                    Else
                                        WSetor = 2.27
                                    End If
                                End If
                            End If
                        End If

                        ' If WAliquota is still 0 here, the area was above 50 and the per-m2 rate
                        ' applies. A flat amount already set is kept.
                        If wArea > 0 And WSetor > 0 Then
                            If WAliquota = 0 Then
                                WAliquota = Math.Round(wArea * WSetor, 2)
                            End If
                            WVenalCalculado = 0
                        Else
                            WVenalCalculado = 0
                        End If
                    End If

                    ' These WkCodFirma items are zeroed when VerificaPonto answers "N" for the
                    ' linked point. Any other answer leaves the amount as calculated.
                    If WkCodFirma = 101 And WItem = 15 Then
                        If VerificaPonto(exercicio, xcadastro, 16) = "N" Then 'não
                            WAliquota = 0
                        End If
                    End If

                    If WkCodFirma = 201 And WItem = 18 Then
                        If VerificaPonto(exercicio, xcadastro, 26) = "N" Then 'não
                            WAliquota = 0
                        End If
                    End If

                    If WkCodFirma = 201 And WItem = 16 Then
                        If VerificaPonto(exercicio, xcadastro, 15) = "N" Then 'não
                            WAliquota = 0
                        End If
                    End If

                    If WkCodFirma = 201 And WItem = 15 Then
                        If VerificaPonto(exercicio, xcadastro, 16) = "N" Then 'não
                            WAliquota = 0
                        End If
                    End If

                    ' calculo_de_desconto keeps the amount from before exemptions and discounts
                    ' and is saved alongside the final amount. Because the save step also checks
                    ' it, an exempt item is still saved, with a final amount of 0.
                    Dim calculo_de_desconto As Decimal = WAliquota
                    wVlrIsencao = ""
                    ' The first character of the BuscaIsencao text decides the exemption. "0"
                    ' zeroes every item, "1" zeroes tipo 1 and 3 items, and "2" zeroes tipo 2
                    ' items. wVlrIsencao keeps its last value after the item loop and is read by
                    ' the expediente rule.
                    If Contribuinte > 0 Then
                        wVlrIsencao = BuscaIsencao(Contribuinte, 2)
                        If linhadois("tipo").ToString = 1 And Mid(wVlrIsencao, 1, 1) = "1" Then
                            WAliquota = 0
                        End If

                        If linhadois("tipo").ToString = 2 And Mid(wVlrIsencao, 1, 1) = "2" Then
                            WAliquota = 0
                        End If

                        If linhadois("tipo").ToString = 3 And Mid(wVlrIsencao, 1, 1) = "1" Then
                            WAliquota = 0
                        End If

                        If Mid(wVlrIsencao, 1, 1) = "0" Then ' isento do imposto
                            WAliquota = 0
                        End If
                    End If

                    ' These are percentage discounts on the amount: desconto_iptu for tipo 1 and
                    ' 3, desconto_tsu for tipo 2. A discount of 20 on an amount of 500 leaves 400.
                    If (WPercentDesconto1 <> 0 Or WPercentDesconto2 <> 0) Then
                        If (linhadois("tipo").ToString = 1 Or linhadois("tipo").ToString = 3) And WPercentDesconto1 <> 0 Then
                            WAliquota = Math.Round(WAliquota - ((WAliquota * WPercentDesconto1) / 100), 2)
                        End If

                        If linhadois("tipo").ToString = 2 And WPercentDesconto2 <> 0 Then
                            WAliquota = Math.Round(WAliquota - ((WAliquota * WPercentDesconto2) / 100), 2)
                        End If

                    End If

                    ' The reference value is skipped when the year has no UFM. For built
                    ' properties, tributo 1 with calculo_valor_referencia "S" gives UFM *
                    ' quant_ufm * area, unit area first: UFM 4.5, quant_ufm 2 and 100 m2 give 900.
                    ' For lots, tributo 2 gives UFM * percent_ufm / 100 * lot area: 50 * 10% * 300
                    ' = 1500.
                    If WUfmCalc <> 0 Then 'calculo da referencia (ufm) para o valor tributo
                        If Not IsDBNull(linhadois("calculo_valor_referencia")) Then
                            WCalc_vlrreferencia = linhadois("calculo_valor_referencia")
                        End If

                        If area_total > 0 Then 'predial
                            If linhadois("tributo") = 1 And WCalc_vlrreferencia = "S" Then ' iptu
                                If linhadois("quant_ufm") IsNot Nothing AndAlso Not IsDBNull(linhadois("quant_ufm")) AndAlso linhadois("quant_ufm") <> "" Then
                                    If area_unidade > 0 Then
                                        ' CInt turns quant_ufm into a whole number before use,
                                        ' rounding halves to the nearest even number.
                                        wValorRef = (WUfmCalc * CInt(linhadois("quant_ufm"))) * area_unidade
                                    Else
                                        wValorRef = (WUfmCalc * CInt(linhadois("quant_ufm"))) * area_total
                                    End If
                                    GravarValorReferencia(WkExercicio, xcadastro, wValorRef)
                                End If
                            End If
                        Else
                            If area_terreno > 0 Then 'territorial
                                If linhadois("tributo") = 2 And WCalc_vlrreferencia = "S" Then 'taxas
                                    If linhadois("percent_ufm") IsNot Nothing AndAlso Not IsDBNull(linhadois("percent_ufm")) AndAlso linhadois("percent_ufm") <> "" Then
                                        wValorRef = (WUfmCalc * (Convert.ToDecimal(linhadois("percent_ufm")) / 100)) * area_terreno
                                    End If
                                    GravarValorReferencia(WkExercicio, xcadastro, wValorRef)
                                End If
                            End If
                        End If
                    End If

                    ' Nothing is saved for an item whose value, final amount and pre-discount
                    ' amount are all 0.
                    If WAliquota > 0 Or WVenalCalculado > 0 Or calculo_de_desconto > 0 Then

                        ' Under WkCodFirma 21, items above 2 are saved only when VerificaSubPontos
                        ' reports a sub-point for that item.
                        If WkCodFirma = 21 And WItem > 2 Then
                            If VerificaSubPontos(exercicio, xcadastro, WItem, 1) = 0 Then
                                GoTo 1000
                            End If
                        End If

                        ' WkCodFirma 20 phases in tipo 1 amounts for large lots from 2024 to 2026.
                        ' Lots of 2000-5000 m2 pay 50%, 65% and 85%; 5001-10000 m2 pay 40%, 60%
                        ' and 80%; above 10000 m2 pay 30%, 50% and 70%.
                        If WkCodFirma = 20 And linhadois("tipo").ToString = 1 Then
                            If area_terreno >= 2000 And area_terreno <= 5000 And exercicio = 2024 Then
                                WAliquota = Math.Round(WAliquota * 0.5, 2)
                            End If

                            If area_terreno >= 2000 And area_terreno <= 5000 And exercicio = 2025 Then
                                WAliquota = Math.Round(WAliquota * 0.65, 2)
                            End If

                            If area_terreno >= 2000 And area_terreno <= 5000 And exercicio = 2026 Then
                                WAliquota = Math.Round(WAliquota * 0.85, 2)
                            End If

                            If area_terreno >= 5001 And area_terreno <= 10000 And exercicio = 2024 Then
                                WAliquota = Math.Round(WAliquota * 0.4, 2)
                            End If

                            If area_terreno >= 5001 And area_terreno <= 10000 And exercicio = 2025 Then
                                WAliquota = Math.Round(WAliquota * 0.6, 2)
                            End If

                            If area_terreno >= 5001 And area_terreno <= 10000 And exercicio = 2026 Then
                                WAliquota = Math.Round(WAliquota * 0.8, 2)
                            End If

                            If area_terreno > 10000 And exercicio = 2024 Then
                                WAliquota = Math.Round(WAliquota * 0.3, 2)
                            End If

                            If area_terreno > 10000 And exercicio = 2025 Then
                                WAliquota = Math.Round(WAliquota * 0.5, 2)
                            End If

                            If area_terreno > 10000 And exercicio = 2026 Then
                                WAliquota = Math.Round(WAliquota * 0.7, 2)
                            End If

                        End If

                        ' Gravar receives cadastro together with wInscricao. GravarIncricao
                        ' receives the seven-character inscricao with WCadastroPrincipal. Both get
                        ' the unit figure, final amount, value, reference value, pre-discount
                        ' amount and exemption code.
                        If inscricao = "" Then
                            Gravar(exercicio, xcadastro, wInscricao, WItem, WSetor, WAliquota, WVenalCalculado, wValorRef, calculo_de_desconto, Contribuinte)
                        Else
                            GravarIncricao(exercicio, wInscricao, WItem, WSetor, WAliquota, WVenalCalculado, WCadastroPrincipal, wValorRef, calculo_de_desconto, Contribuinte)
                        End If
                    End If
1000:
                Next

                ' expediente is saved as item 99 only outside the inscricao grouping, and only
                ' when the year has items. With Contribuinte 0 or 1 the fee is charged in full,
                ' unless the last exemption text starts with "0" or desconto_tsu is set. Above 1
                ' it is saved with amount 0, and the fee appears only as the reference and
                ' pre-discount value.
                If inscricao = "" Then
                    If Contribuinte <= 1 Then 'não é imune ou isento

                        If expediente <> 0 And dsTabelasItens.Tables(0).Rows.Count > 0 Then
                            ' Item 99 is above 2, so under WkCodFirma 21 it is saved only when
                            ' the sub-point lookup for item 99 reports one.
                            If WkCodFirma = 21 Then
                                If VerificaSubPontos(exercicio, xcadastro, 99, 1) = 0 Then
                                    GoTo 2000
                                End If
                            End If

                            If Mid(wVlrIsencao, 1, 1) <> "0" And WPercentDesconto2 = 0 Then
                                Gravar(exercicio, xcadastro, wInscricao, 99, 0, expediente, 0, expediente, expediente, Contribuinte)
                            End If
                        End If
                    Else
                        If expediente <> 0 And dsTabelasItens.Tables(0).Rows.Count > 0 Then
                            If WkCodFirma = 21 Then
                                If VerificaSubPontos(exercicio, xcadastro, 99, 1) = 0 Then
                                    GoTo 2000
                                End If
                            End If

                            Gravar(exercicio, xcadastro, wInscricao, 99, 0, 0, 0, expediente, expediente, Contribuinte)
                        End If
                    End If
                End If

                ' The per-property dataset and adapter are dropped before the next property
                ' reloads them.
                dsTabelasItens = Nothing
                adtabela = Nothing
2000:
                ' Label 2000 is also reached when item 99 is skipped under WkCodFirma 21, so the
                ' UI still gets its DoEvents pass.
                My.Application.DoEvents()
            Next

            ' The progress label is cleared only after the last property. After an exception it
            ' still shows the cadastro being calculated.
            FrmCalculoIptu.lblcalculo.Text = ""
            FrmCalculoIptu.lblcalculo.Refresh()

            ' WPostCad is never changed after its declaration, so this is the success result. The
            ' only other result is "Erro".
            Return WPostCad

        Catch ex As Exception
            ' Any exception (a failed conversion, a division by zero, or a failing lookup or save)
            ' shows its message and abandons the remaining properties.
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

End Class
