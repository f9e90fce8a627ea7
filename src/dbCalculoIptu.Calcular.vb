' Calculates, for one exercise, the assessed value and the tax amount of every charge item on each
' active property registration, and writes the results through the class's Gravar helpers.
' Properties are selected by a single registration, a registration range, all of them, or, for
' firm 19, every property sharing the first seven characters of an inscription. For each property,
' the item list of the exercise is walked in order, and each item's item name and tabela_calculo
' prefix pick a valuation branch. After the branch, exemptions, discounts and reference values are
' applied and the item is written. A flat expediente charge (tributo 99) is added once per
' property at the end. Many locals live across properties and items, and several firm-specific
' rules key on CadSis.WkCodFirma.
Partial Public Class dbCalculoIptu

    ''' <summary>
    ''' Selects properties by registration: cadastro alone picks one, cadastro with cadastro1 picks
    ''' the inclusive range, and both empty pick every active property of the exercise. Expediente
    ''' is the amount written as tributo 99 for each property. StringCalc is never assigned, so a
    ''' run that finishes returns an empty string. Any exception shows a message box and returns
    ''' "Erro". This method does not roll back writes made before a failure.
    ''' </summary>
    Public Function Calcular(ByVal exercicio As Integer, ByVal cadastro As String, ByVal expediente As Decimal, ByVal cadastro1 As String)
        Try
            'Calcular
            Dim Impar As String = ""
            ' WUfmCalc holds the unit value for the exercise. It is read later by the firm 15 Fixo
            ' amounts and by the reference-value step, and both of those are skipped or give 0
            ' when it is 0.
            WUfmCalc = VerificaUltimaUFMcalculo(exercicio)

            Dim InscricaoP As String = ""
            Dim wvalorpredial As String = ""
            Dim StringCalc As String = ""
            Dim DsCodigo As New DataSet
            Dim strCalculo As String = ""
            Dim Isencao As Integer = 0
            Dim WvalorR As Decimal
            Dim Cadastroi As Double = 0
            Dim Inscricao As String = ""
            Dim dtor As Integer = 0
            Dim terreno As Decimal
            Dim fracao As Decimal
            Dim unidade As Decimal
            Dim unidadeEdificacao As Decimal
            Dim codigosetor As Integer = 0
            Dim tipoconstrucao As Integer = 0
            Dim StringE As String = ""
            Dim testada As Decimal
            Dim testada_taxa As Decimal
            Dim WPontos As Integer = 0
            Dim topografia As Decimal
            Dim pedologia As Decimal
            Dim frente As Decimal
            Dim estadoConser As Integer = 0
            Dim WCincoAnos As String = ""
            Dim CodTributo As Integer = 0
            Dim WvalorAux As Decimal
            Dim Wvalor As Decimal
            Dim Wvfp As Decimal
            Dim Wvfb As Decimal
            Dim Wvalorv As Decimal
            Dim ValorCalcUFM As Decimal
            Dim WvalorTributo As Decimal
            Dim ValorIndiceMun As Decimal
            Dim Wisencao As String = ""
            Dim dIptu As Decimal
            Dim dTsu As Decimal
            Dim dFator As Decimal
            Dim WValorFatorR As Decimal
            Dim StringFator As String = ""
            Dim ValorPt As Decimal
            Dim secao As String = ""
            Dim face As String = ""
            Dim codlogra As Integer = 0
            Dim quadra As String = ""
            Dim qinscricao As Double = 0
            Dim Wquant_ufm As String = ""
            Dim dValorVenal As Decimal

            ' The type-2 inconsistency log for the whole exercise is cleared before any property
            ' is checked. This happens even when only one registration is recalculated, so the log
            ' afterwards holds only what this run found.
            objGeral.DeletaRegistrosInconsistencia(2, exercicio)

            If CadSis.WkCodFirma = 19 Then
                ' And binds tighter than Or, so this reads as cadastro = cadastro1, or (cadastro
                ' set and cadastro1 empty). Two empty arguments also count as equal and take this
                ' path.
                If cadastro = cadastro1 Or cadastro <> "" And cadastro1 = "" Then
                    Impar = "S"
                    ' The seven-character prefix of the property's inscription becomes the group
                    ' key. An empty result drops back to the normal registration filters below.
                    Inscricao = BuscaInscricaoIPTU(exercicio, cadastro)
                    If Inscricao <> "" Then
                        Inscricao = Mid(Inscricao, 1, 7)
                    Else
                        Impar = ""
                    End If
                End If
            End If

            ' Properties flagged inativo = 'S' are left out, and a null flag counts as active.
            strCalculo = "Select * from tb_cadastro_iptu where exercicio=@exercicio and (inativo <> 'S' or inativo is null)"

            ' With Impar empty, the registration filters apply. When cadastro is empty, no filter
            ' is added and every active property of the exercise is selected.
            If Impar = "" Then
                If cadastro <> "" And cadastro1 = "" Then
                    strCalculo = strCalculo + " and cadastro=@cadastro"
                End If
                If cadastro <> "" And cadastro1 <> "" Then
                    strCalculo = strCalculo + " and cadastro>=@cadastro and cadastro<=@cadastro1"
                End If
            Else
                ' In group mode, every property whose inscription starts with the same seven
                ' characters is selected, whatever registration was passed.
                strCalculo = strCalculo + " and SUBSTRING(inscricao,1,7)=@inscricao"
            End If
            strCalculo = strCalculo + " order by cadastro"

            Dim da2 As New SqlClient.SqlDataAdapter(strCalculo, CadSis.conn)
            da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' A whole-exercise selection can be large, so the fill is given 120 seconds instead of
            ' the default command timeout.
            da2.SelectCommand.CommandTimeout = 120
            If Impar = "" Then
                If cadastro <> "" Then da2.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                If cadastro1 <> "" Then da2.SelectCommand.Parameters.Add("@cadastro1", SqlDbType.BigInt).Value = cadastro1
            Else
                If Inscricao <> "" Then da2.SelectCommand.Parameters.Add("@inscricao", SqlDbType.BigInt).Value = Inscricao
            End If

            da2.Fill(DsCodigo)

            ' Each property is calculated and written independently, in registration order. An
            ' exception on one property stops the run, and properties already written stay as they
            ' are.
            For Each drw As DataRow In DsCodigo.Tables(0).Rows
                ' Pumps the message queue so the progress label and the form stay responsive
                ' during a long run.
                My.Application.DoEvents()
                InscricaoP = ""
                ' wvalorpredial and Wvfb are reset for each property, so a building-value flag or
                ' land part from the previous property cannot leak into this one.
                wvalorpredial = ""
                Wvfb = 0

                ' The registration is held as a Double converted from the row's text. It is passed
                ' to every lookup and write, and shown on the progress label.
                Cadastroi = drw("cadastro").ToString
                FrmCalculoIptu.lblcalculo.Visible = True
                FrmCalculoIptu.lblcalculo.Text = "Calculando Imóvel:  " & Cadastroi
                FrmCalculoIptu.lblcalculo.Refresh()
                ' Each column below follows the same pattern: a null becomes 0 or an empty string,
                ' and anything else is converted from its text form into the local's type.
                If Not IsDBNull(drw("codigo_isencao")) Then
                    Isencao = drw("codigo_isencao").ToString
                Else
                    Isencao = 0
                End If

                If Not IsDBNull(drw("codigo_tipoimovel")) Then
                    dtor = drw("codigo_tipoimovel").ToString
                Else
                    dtor = 0
                End If

                If Not IsDBNull(drw("inscricao")) Then
                    Inscricao = drw("inscricao").ToString
                Else
                    Inscricao = ""
                End If

                If Not IsDBNull(drw("terreno")) Then
                    terreno = drw("terreno").ToString
                Else
                    terreno = 0
                End If

                If Not IsDBNull(drw("fracao_terreno")) Then
                    fracao = drw("fracao_terreno").ToString
                Else
                    fracao = 0
                End If

                If Not IsDBNull(drw("edificacao")) Then
                    unidade = drw("edificacao").ToString
                Else
                    unidade = 0
                End If

                If Not IsDBNull(drw("edificacao_unidade")) Then
                    unidadeEdificacao = drw("edificacao_unidade").ToString
                Else
                    unidadeEdificacao = 0
                End If

                If Not IsDBNull(drw("codigo_setor")) Then
                    codigosetor = drw("codigo_setor").ToString
                Else
                    codigosetor = 0
                End If

                If Not IsDBNull(drw("codigo_tipodeconstrucao")) Then
                    tipoconstrucao = drw("codigo_tipodeconstrucao").ToString
                Else
                    tipoconstrucao = 0
                End If

                If Not IsDBNull(drw("codigo_estadoconservacao")) Then
                    estadoConser = drw("codigo_estadoconservacao").ToString
                Else
                    estadoConser = 0
                End If

                If Not IsDBNull(drw("testada_imovel")) Then
                    testada = drw("testada_imovel").ToString
                Else
                    testada = 0
                End If

                If Not IsDBNull(drw("testada_taxa")) Then
                    testada_taxa = drw("testada_taxa").ToString
                Else
                    testada_taxa = 0
                End If

                If Not IsDBNull(drw("desconto_iptu")) Then
                    dIptu = drw("desconto_iptu").ToString
                Else
                    dIptu = 0
                End If

                If Not IsDBNull(drw("desconto_tsu")) Then
                    dTsu = drw("desconto_tsu").ToString
                Else
                    dTsu = 0
                End If

                ' A percentage cut from the assessed value. Every valuation branch applies it to
                ' Wvalor before the tax rate is taken.
                If Not IsDBNull(drw("desconto_valorvenal")) Then
                    dValorVenal = drw("desconto_valorvenal").ToString
                Else
                    dValorVenal = 0
                End If

                If Not IsDBNull(drw("topografia")) Then
                    topografia = drw("topografia").ToString
                Else
                    topografia = 0
                End If

                If Not IsDBNull(drw("pedologia")) Then
                    pedologia = drw("pedologia").ToString
                Else
                    pedologia = 0
                End If

                If Not IsDBNull(drw("frente")) Then
                    frente = drw("frente").ToString
                Else
                    frente = 0
                End If

                If Not IsDBNull(drw("secao")) Then
                    secao = drw("secao").ToString
                Else
                    secao = ""
                End If

                If Not IsDBNull(drw("face")) Then
                    face = drw("face").ToString
                Else
                    face = ""
                End If

                If Not IsDBNull(drw("codigo_logradouro")) Then
                    codlogra = drw("codigo_logradouro").ToString
                Else
                    codlogra = 0
                End If

                If Not IsDBNull(drw("quadra")) Then
                    quadra = drw("quadra").ToString
                Else
                    quadra = ""
                End If

                ' For firm 90, WCincoAnos records whether VerificaCincoAnos finds anything for the
                ' owner and property. The terreno branch with table "1 " reads it to raise the
                ' land-only rate by 20%.
                If CadSis.WkCodFirma = 90 Then
                    If VerificaCincoAnos(exercicio, drw("contribuinte"), Cadastroi) > 0 Then
                        WCincoAnos = "S"
                    Else
                        WCincoAnos = ""
                    End If
                End If

                ' Missing data is only logged as a type-2 inconsistency and the calculation still
                ' runs. For example, a zero topografia here turns the table "7" land value into 0.
                If CadSis.WkCodFirma = 11 Then
                    If topografia = 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Topografia: " & topografia)
                    If pedologia = 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Pedologia: " & pedologia)
                    If frente = 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Frente: " & frente)
                    If testada_taxa = 0 And unidade > 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Testada Taxa do Imovel: " & testada_taxa)

                End If

                If CadSis.WkCodFirma = 90 Then
                    If frente = 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Fator Profundidade: " & frente)
                End If

                ' A property is logged when it has neither land area nor land fraction, and when
                ' it has no frontage.
                If terreno = 0 And fracao = 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Terreno: " & terreno)
                If testada = 0 Then objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "Testada do Imovel: " & testada)

                ' For firm 19, a property whose seven-character inscription prefix is known to
                ' VerificaInscricao is grouped. InscricaoP = "S" sends the writes to the
                ' inscription-level helpers with the main registration in qinscricao, skips
                ' tributos above 2, and skips the expediente.
                If CadSis.WkCodFirma = 19 Then
                    Inscricao = Mid(Inscricao, 1, 7)
                    If VerificaInscricao(exercicio, Inscricao) > 0 Then
                        qinscricao = BuscaCadastroPrincipal(exercicio, Inscricao)
                        InscricaoP = "S"
                    Else
                        InscricaoP = ""
                        qinscricao = 0
                    End If
                End If

                ' For firm 21, a built area above 0 and up to 60 replaces the property's exemption
                ' code with 3, whatever the row held.
                If CadSis.WkCodFirma = 21 Then
                    If unidade <> 0 And unidade <= 60 Then Isencao = 3
                End If

                ' The item list is queried again for each property with the same exercise filter.
                ' Its row order is the order in which the branches below run.
                Dim DsSqlCalculo2 As New DataSet
                Dim da2a As New SqlClient.SqlDataAdapter("Select * from tb_itens_iptu where exercicio=@exercicio", CadSis.conn)
                da2a.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

                da2a.Fill(DsSqlCalculo2)

                ' Wvalor, Wvfb, Wvfp, fracao, testada and testada_taxa are not
                ' reset for each item, so a later item reads what an earlier item of this
                ' property, or the previous property (Wvfb is reset per property), left in them.
                ' Because of this, the order of the items in the list affects the result.
                For Each drw1 As DataRow In DsSqlCalculo2.Tables(0).Rows
                    ' The reference flag starts empty for each item, so only items with
                    ' calculo_valor_referencia set can write a reference value.
                    Dim WValorReferencia As String = ""
                    ' The per-item results and the construction factor are reset here. Wvalor and
                    ' the land parts are not reset, as the comment above says.
                    Wvalorv = 0
                    dFator = 0
                    WvalorAux = 0
                    WvalorR = 0
                    ValorCalcUFM = 0
                    CodTributo = drw1("tributo").ToString
                    ' Wquant_ufm is the per-tributo flag from VerificaUFM. It is handed to the
                    ' rate lookups and decides whether firm 100's land-size reductions apply.
                    Wquant_ufm = VerificaUFM(exercicio, CodTributo)
                    ' Except for firm 45, an item linked to a ponto_iptu is calculated only when
                    ' VerificaPonto returns "S" for this property. Otherwise the loop jumps to the
                    ' next item. Firm 45 uses the same column as a weight in the Fixo branch
                    ' instead.
                    If CadSis.WkCodFirma <> 45 Then
                        If Not IsDBNull(drw1("ponto_iptu")) Then
                            If VerificaPonto(exercicio, Cadastroi, drw1("ponto_iptu")) <> "S" Then GoTo 1000
                        End If
                    End If

                    ' Grouped firm-19 properties are charged only tributos 1 and 2 at this level.
                    If CadSis.WkCodFirma = 19 Then
                        If InscricaoP = "S" And CodTributo > 2 Then
                            GoTo 1000
                        End If
                    End If

                    ' StringE marks land-only properties ("T", no built area) versus built ones
                    ' ("P"). It picks the setor rate and chooses between the valor and
                    ' valor_predial columns in the per-meter branches.
                    If unidade = 0 Then
                        StringE = "T"
                    Else
                        StringE = "P"
                    End If

                    ' For land items on table "10", the land area is first scaled to this unit's
                    ' share, then priced by section and face, adjusted by the terrain points, and
                    ' written as the territorial value.
                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "10" Then
                        If terreno > 0 Then
                            fracao = VerificaFracao(exercicio, Inscricao)
                            ' For example, terreno 400 with unidade 80 and fracao 200 becomes 400
                            ' × 0.4 = 160. The new terreno stays in place for the later items of
                            ' this property. A fracao of 0 with a nonzero unidade throws and ends
                            ' the run.
                            If fracao <> unidade Then terreno = terreno * (unidade / fracao)

                            WvalorAux = BuscaSecaoFace(Cadastroi, exercicio, secao, face, codlogra)

                            Wvalor = terreno * WvalorAux

                            Wvalor = CalculaPontosFatorTerreno(exercicio, Cadastroi, tipoconstrucao, Wvalor, terreno)
                            Wvalor = Math.Round(Wvalor, 2)
                            'se tem contruções no lote
                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            ' For example, Wvalor 50000.00 with dValorVenal 10 becomes 45000.00
                            ' before the rate is taken.
                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            ' The rate columns hold percentages. For example, Wvalor 45000.00 with
                            ' WvalorR 1 gives Wvalorv 450.00.
                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If
                        GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)
                    End If

                    ' Building items on table "11" price the built area by construction type,
                    ' apply the construction points factor, and add any land part left in Wvfb
                    ' before taking the rate.
                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 2) = "11" Then
                        If unidade > 0 Then
                            ' The empty fourth argument takes the place where the points-based
                            ' branch passes a points total.
                            WvalorAux = BuscaTipoConstrucao(Cadastroi, exercicio, tipoconstrucao, "", Wquant_ufm)

                            ' The unit's own built area is used when present. Otherwise the total
                            ' built area is used.
                            If unidadeEdificacao > 0 Then
                                Wvalor = unidadeEdificacao * WvalorAux
                            Else
                                Wvalor = unidade * WvalorAux
                            End If

                            Wvalor = CalculaPontosFator(exercicio, Cadastroi, tipoconstrucao, Wvalor)

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            Wvalor = Math.Round(Wvalor, 2)

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)

                            End If

                            ' Wvfb is not set in this block; it holds whatever the tipo 3 or
                            ' edificacao_terreno branch last stored for this property, or 0.
                            Wvalorv = Math.Round((((Wvfb + Wvalor) * WvalorR) / 100), 2)
                            ' The "S" flag tells the firm-62 land item on table "1 " to skip
                            ' writing its territorial value for this property.
                            wvalorpredial = "S"
                        Else
                            Wvalor = 0
                        End If
                        GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                    End If

                    ' A one-character prefix test, so any tabela_calculo starting with "2" matches
                    ' here, including "2 " and "20". The land item edificacao_terreno on table "2
                    ' " is handled separately below.
                    If (drw1("item").ToString = "edificacao" Or drw1("item").ToString = "edificacao_unidade") And Mid(drw1("tabela_calculo"), 1, 1) = "2" Then
                        If unidade > 0 Then
                            WvalorAux = BuscaTipoConstrucao(Cadastroi, exercicio, tipoconstrucao, "", Wquant_ufm)

                            If drw1("item").ToString = "edificacao_unidade" And unidadeEdificacao > 0 Then
                                Wvalor = Math.Round(unidadeEdificacao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(unidade * WvalorAux, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            ' For firm 95, properties of type 2 are taxed at a fixed rate of 2
                            ' instead of the column rate.
                            If dtor = 2 And CadSis.WkCodFirma = 95 Then
                                WvalorR = 2
                            End If

                            ' Firm 18 scales the building value by a fixed factor for construction
                            ' types 2, 4, 5 and 6. Other types keep the value unchanged.
                            If CadSis.WkCodFirma = 18 Then
                                If tipoconstrucao = 2 Then
                                    Wvalor = Wvalor * 0.96875
                                End If
                                If tipoconstrucao = 4 Then
                                    Wvalor = Wvalor * 0.967741935
                                End If
                                If tipoconstrucao = 5 Then
                                    Wvalor = Wvalor * 0.964285714
                                End If
                                If tipoconstrucao = 6 Then
                                    Wvalor = Wvalor * 0.8333
                                End If
                            End If

                            ' Items of tipo 3 add a land part to the building value. Wvfb is the
                            ' land value of the lot, and Wvfp is the share of it above five times
                            ' the built area, which is then taken out.
                            If drw1("tipo").ToString = "3" Then
                                If terreno > 0 Then
                                    WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)

                                    Dim deci As Decimal = 0

                                    ' The land measure is the square root of area × frontage / 25.
                                    ' For example, terreno 400 and testada 10 give √160 = 12.65,
                                    ' and a setor rate of 40 makes Wvfb 506.00.
                                    deci = Math.Sqrt((terreno * testada) / 25)

                                    deci = Math.Round(deci, 2)
                                    Wvfb = Math.Round(deci * WvalorAux, 2)

                                    Wvfp = 0
                                    ' With unidade 60, the first 300 m² of a 400 m² lot are
                                    ' covered. The remaining 100 m² are excluded, so Wvfp = 506.00
                                    ' / 400 × 100 = 126.50 and the taxed land part is 379.50.
                                    If 5 * unidade < terreno Then
                                        'descobrir os pontos
                                        fracao = terreno - (5 * unidade)
                                        Wvfp = Math.Round(((Wvfb / terreno) * fracao), 2)
                                    End If


                                Else
                                    Wvfb = 0
                                End If
                                ' In the tipo 3 path, the assessed-value discount reduces only the
                                ' building value, not the land part.
                                If dValorVenal > 0 Then
                                    Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                                End If

                                Wvalorv = Math.Round(((Wvalor + (Wvfb - Wvfp)) * WvalorR) / 100, 2)

                            Else

                                If dValorVenal > 0 Then
                                    Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                                End If
                                Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)

                                ' For firm 90, a frente of 30 or more reduces the tax to 80% for
                                ' built properties and to 60% for land-only ones. The same rule
                                ' appears in the table "1 " land branch.
                                If CadSis.WkCodFirma = 90 Then
                                    If frente >= 30 Then
                                        If StringE = "P" Then
                                            Wvalorv = Math.Round(Wvalorv * 0.8, 2)
                                        Else
                                            Wvalorv = Math.Round(Wvalorv * 0.6, 2)
                                        End If
                                    End If

                                End If

                            End If
                        Else
                            Wvalor = 0
                        End If
                        GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                    End If

                    ' Land-inclusive building items on table "2 " compare the building value with
                    ' the land value. When the building is worth at least as much, the land is
                    ' deducted and the difference is taxed. When it is worth less, building and
                    ' land are taxed together and the building flag is set.
                    If drw1("item").ToString = "edificacao_terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "2 " Then
                        If unidade > 0 Then
                            WvalorAux = BuscaTipoConstrucao(Cadastroi, exercicio, tipoconstrucao, "", Wquant_ufm)

                            If unidadeEdificacao > 0 Then
                                Wvalor = Math.Round(unidadeEdificacao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(unidade * WvalorAux, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            If terreno > 0 Then
                                WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)
                                Wvfb = Math.Round(terreno * WvalorAux, 2)
                                If dValorVenal > 0 Then
                                    Wvfb = Math.Round(Wvfb - ((Wvfb * dValorVenal) / 100), 2)
                                End If
                            Else
                                Wvfb = 0
                            End If

                            ' For example, with Wvalor 100000 and Wvfb 30000 at rate 1, the tax is
                            ' 700.00 and Wvalor becomes 70000. With Wvalor 20000 and Wvfb 30000,
                            ' the tax is 500.00 on the sum, and Wvalor stays 20000.
                            If Wvalor >= Wvfb Then
                                Wvalorv = Math.Round(((Wvalor - Wvfb) * WvalorR) / 100, 2)
                                Wvalor = Wvalor - Wvfb
                                wvalorpredial = ""
                            Else
                                Wvalorv = Math.Round(((Wvfb + Wvalor) * WvalorR) / 100, 2)
                                wvalorpredial = "S"

                            End If

                        Else
                            Wvalor = 0
                        End If

                        GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                        ' Only for firm 62, when land was worth more than the building, the land
                        ' value is also written as the territorial value.
                        If wvalorpredial = "S" And CadSis.WkCodFirma = 62 Then
                            GravarVenalTerritorial(exercicio, Cadastroi, Wvfb)
                        End If
                    End If

                    ' An empty tabela_calculo prices the unit area directly at valor_predial per
                    ' square meter. No assessed value is computed in this branch.
                    If drw1("item").ToString = "edificacao_unidade" And Mid(drw1("tabela_calculo"), 1, 1) = "" Then
                        WvalorAux = drw1("valor_predial")

                        If unidadeEdificacao > 0 Then
                            Wvalorv = Math.Round(unidadeEdificacao * WvalorAux, 2)
                        Else
                            Wvalorv = Math.Round(unidade * WvalorAux, 2)
                        End If
                    End If

                    ' Building items on table "8 " price the built area, apply construction
                    ' factors for firms 19, 17 and 16, then apply the conservation factor and, for
                    ' firm 110, a phase-in factor.
                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 2) = "8 " Then
                        If unidade > 0 Then
                            WvalorAux = BuscaTipoConstrucao(Cadastroi, exercicio, tipoconstrucao, "", Wquant_ufm)

                            If unidadeEdificacao > 0 Then
                                Wvalor = Math.Round(unidadeEdificacao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(unidade * WvalorAux, 2)
                            End If
                            ' These sub-point lookups use the session exercise CadSis.WkExercicio,
                            ' not the exercicio argument. A zero sub-point at any step jumps to
                            ' the conservation step, so a partly built factor sum is never
                            ' applied.
                            If CadSis.WkCodFirma = 19 Or CadSis.WkCodFirma = 17 Or CadSis.WkCodFirma = 16 Then
                                ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 1)
                                If ValorPt = 0 Then GoTo 100
                                StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "revs. externo")
                                ' Each factor string holds 3-character fields, one per
                                ' construction type, starting at position 3 × type − 2. Type 1
                                ' reads from position 1, type 2 from 4, and type 7 from 19. The
                                ' guard below limits the usable types to 1 to 7.
                                WValorFatorR = (3 * tipoconstrucao) - 2
                                If StringFator <> "0" And WValorFatorR > 0 And WValorFatorR < 22 Then
                                    ' The field is read as hundredths. For example, a field of 120
                                    ' adds 1.20. The four lookups (external finish, floor, roof,
                                    ' structure) are summed into one multiplier.
                                    dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                End If

                                ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 2)
                                If ValorPt = 0 Then GoTo 100
                                StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "piso")
                                If StringFator <> "0" And WValorFatorR > 0 And WValorFatorR < 22 Then
                                    dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                End If

                                ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 3)
                                If ValorPt = 0 Then GoTo 100
                                StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "cobertura")

                                If StringFator <> "0" And WValorFatorR > 0 And WValorFatorR < 22 Then
                                    dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                End If

                                ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 4)
                                If ValorPt = 0 Then GoTo 100
                                StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "estrutura")

                                If StringFator <> "0" And WValorFatorR > 0 And WValorFatorR < 22 Then
                                    dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                End If

                                ' For example, four fields of 0.30, 0.25, 0.20 and 0.25 sum to
                                ' 1.00 and leave the value unchanged. A sum of 0 means no factor
                                ' was found, and the value is kept.
                                If dFator <> 0 Then
                                    Wvalor = Math.Round(Wvalor * dFator, 2)
                                End If

                            End If
100:                        WvalorAux = BuscaEstConser(Cadastroi, exercicio, estadoConser)

                            ' The conservation factor applies only when the lookup returns a
                            ' positive value. A zero or negative result leaves the building value
                            ' as it is.
                            If WvalorAux > 0 Then
                                Wvalor = Math.Round(Wvalor * WvalorAux, 2)
                            End If
                            ' For firm 110, the building value is phased in by exercise. The
                            ' multiplier grows each year and is 1 from the last listed year on.
                            ' The same schedule is applied to the table "1 " land value.
                            If CadSis.WkCodFirma = 110 Then

                                If exercicio = 2022 Then Wvalor = Math.Round((Wvalor * 0.3), 2)
                                If exercicio = 2023 Then Wvalor = Math.Round((Wvalor * 0.5), 2)
                                If exercicio = 2024 Then Wvalor = Math.Round((Wvalor * 0.6), 2)
                                If exercicio = 2025 Then Wvalor = Math.Round((Wvalor * 0.7), 2)
                                If exercicio = 2026 Then Wvalor = Math.Round((Wvalor * 0.8), 2)
                                If exercicio = 2027 Then Wvalor = Math.Round((Wvalor * 0.9), 2)
                                If exercicio >= 2028 Then Wvalor = Math.Round((Wvalor * 1), 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)

                        Else
                            Wvalor = 0
                        End If

200:                    If InscricaoP = "" Then
                            ' Ungrouped properties write the building value per registration.
                            ' Grouped ones write it once under the inscription.
                            GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                        Else
                            GravarVenalPredialInscricao(exercicio, Inscricao, Wvalor)

                        End If
                    End If

                    'CLASSE 9 INICIO
                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 2) = "9 " Then
                        If unidade > 0 Then
                            ' The metragem lookup also receives the total built area, so the rate
                            ' here can depend on the building size.
                            WvalorAux = BuscaTipoConstrucaoMetragem(Cadastroi, exercicio, tipoconstrucao, "", unidade, Wquant_ufm)


                            If unidadeEdificacao > 0 Then
                                Wvalor = Math.Round(unidadeEdificacao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(unidade * WvalorAux, 2)
                            End If
                            ' For firms 19, 17 and 20, the same four-field construction factor as
                            ' in table "8 " is summed. Here a zero sub-point does not stop the
                            ' sum, and there is no 1 to 7 type guard. A missing construction type
                            ' is logged instead.
                            If CadSis.WkCodFirma = 19 Or CadSis.WkCodFirma = 17 Or CadSis.WkCodFirma = 20 Then
                                If tipoconstrucao > 0 Then
                                    ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 1)
                                    StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "revs. externo")
                                    If StringFator <> "0" Then
                                        WValorFatorR = (3 * tipoconstrucao) - 2
                                        dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                    End If

                                    ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 2)
                                    StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "piso")

                                    If StringFator <> "0" Then
                                        dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                    End If


                                    ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 3)
                                    StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "cobertura")

                                    If StringFator <> "0" Then
                                        dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                    End If

                                    ValorPt = ValorSubPontos(CadSis.WkExercicio, Cadastroi, 4)
                                    StringFator = ValorIndiceInterno(CadSis.WkExercicio, Cadastroi, ValorPt, "estrutura")

                                    If StringFator <> "0" Then
                                        dFator = dFator + (Mid(StringFator, (WValorFatorR), 3) / 100)
                                    End If

                                    If dFator <> 0 Then
                                        Wvalor = Math.Round(Wvalor * dFator, 2)
                                    End If

                                Else
                                    objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "tipo de construcao inválido: " & tipoconstrucao)
                                End If
                            End If
                            ' The conservation factor is applied after the construction factor, so
                            ' both multiply the base value.
                            WvalorAux = BuscaEstConser(Cadastroi, exercicio, estadoConser)

                            If WvalorAux > 0 Then
                                Wvalor = Math.Round(Wvalor * WvalorAux, 2)
                            End If
                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If

                        If InscricaoP = "" Then
                            GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                        Else
                            GravarVenalPredialInscricao(exercicio, Inscricao, Wvalor)

                        End If
                    End If
                    'CLASSE 9 FIM

                    'agricultura inicio
                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 3) = "16 " Then
                        ' Agricultural building items on table "16 " take the base value, then the
                        ' conservation factor, then the correction points sum, then the
                        ' multiplying points sum. Each step applies only when its value is
                        ' positive.
                        If unidade > 0 Then
                            WvalorAux = BuscaTipoConstrucao(Cadastroi, exercicio, tipoconstrucao, "", Wquant_ufm)
                            If unidadeEdificacao > 0 Then
                                Wvalor = Math.Round(unidadeEdificacao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(unidade * WvalorAux, 2)
                            End If

                            WvalorAux = BuscaEstConser(Cadastroi, exercicio, estadoConser)

                            If WvalorAux > 0 Then
                                Wvalor = Math.Round(Wvalor * WvalorAux, 2)
                            End If

                            dFator = SomaPontosCorrecao(exercicio, Cadastroi)
                            If dFator > 0 Then
                                Wvalor = Math.Round(Wvalor * dFator, 2)
                            End If

                            dFator = SomaPontosMultiplica(exercicio, Cadastroi)
                            If dFator > 0 Then
                                Wvalor = Math.Round(Wvalor * dFator, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)

                        Else
                            Wvalor = 0
                        End If

                        If InscricaoP = "" Then
                            GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                        Else
                            GravarVenalPredialInscricao(exercicio, Inscricao, Wvalor)
                        End If
                    End If
                    'agricultura fim

                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 2) = "3 " Then
                        If unidade > 0 Then
                            ' The points total chooses the rate. A total of 0 is logged as an
                            ' inconsistency, and the rate lookup still runs with 0.
                            WPontos = SomaPontos(exercicio, Cadastroi)
                            If WPontos = 0 Then
                                If CadSis.WkCodFirma = 62 Then
                                    If WPontos < 13 Then
                                        objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "soma de pontos: " & WPontos)
                                    End If
                                Else
                                    objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "soma de pontos: " & WPontos)
                                End If
                            End If

                            ' Firm 13 looks up the rate by construction type and points. Other
                            ' firms pass type 1 with the points total in the place where other
                            ' branches pass an empty string.
                            If CadSis.WkCodFirma = 13 Then
                                WvalorAux = BuscaTipoConstrucaoPontos(Cadastroi, exercicio, tipoconstrucao, WPontos)
                            Else
                                WvalorAux = BuscaTipoConstrucao(Cadastroi, exercicio, 1, WPontos, Wquant_ufm)
                            End If

                            ' This branch always multiplies by the total built area and ignores
                            ' the unit area.
                            Wvalor = Math.Round(WvalorAux * unidade, 2)
                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If
                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If

                        GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                    End If

                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 2) = "12" Then
                        If unidade > 0 Then
                            WPontos = SomaPontos(exercicio, Cadastroi)

                            If WPontos = 0 Then
                                objGeral.GravarInconsistencia(2, exercicio, Cadastroi, "Exercicio: " & exercicio & " " & "soma de pontos: " & WPontos)
                            End If
                            ' Table "12" looks up the rate by exercise and points total only,
                            ' without a construction type.
                            WvalorAux = BuscaTipoConstrucaoExercPonto(Cadastroi, exercicio, WPontos)

                            Wvalor = Math.Round(WvalorAux * unidade, 2)

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If
                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If

                        GravarVenalPredial(exercicio, Cadastroi, Wvalor)
                    End If

                    ' And binds tighter than Or, so either item name matches when its own
                    ' tabela_calculo prefix is "11".
                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "11" Or drw1("item").ToString = "fracao_terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "11" Then
                        If terreno > 0 Then


                            WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)
                            ' Firm 201 prices the whole lot area and multiplies by fracao without
                            ' rounding. Other firms price the fraction area when there is one and
                            ' the lot area otherwise. The result is then passed through the
                            ' terrain points factor and is not rounded again here.
                            If CadSis.WkCodFirma = 201 Then
                                Wvalor = Math.Round(terreno * WvalorAux, 2)
                                If fracao > 0 Then
                                    Wvalor = Wvalor * fracao
                                End If
                            Else
                                If fracao > 0 Then
                                    Wvalor = Math.Round(fracao * WvalorAux, 2)
                                Else
                                    Wvalor = Math.Round(terreno * WvalorAux, 2)
                                End If
                            End If

                            Wvalor = CalculaPontosFatorTerreno(exercicio, Cadastroi, tipoconstrucao, Wvalor, terreno)

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If
                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If


                        If InscricaoP = "" Then
                            GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)
                        Else
                            GravarVenalTerritorialInscricao(exercicio, Inscricao, Wvalor)
                        End If
                    End If

                    ' Table "15" prices the fraction or the lot area with a rate found by block
                    ' and street instead of by setor.
                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "15" Or drw1("item").ToString = "fracao_terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "15" Then
                        If terreno > 0 Then


                            WvalorAux = BuscaQuadraLogradouro(Cadastroi, exercicio, quadra, codlogra, Wquant_ufm)

                            If fracao > 0 Then
                                Wvalor = Math.Round(fracao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(terreno * WvalorAux, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If
                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If
                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If

                        If InscricaoP = "" Then
                            GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)
                        Else
                            GravarVenalTerritorialInscricao(exercicio, Inscricao, Wvalor)
                        End If
                    End If

                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "14" Or drw1("item").ToString = "fracao_terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "14" Then

                        If terreno > 0 Then
                            WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)
                            If fracao > 0 Then
                                ' Table "14" uses the same square-root measure as the tipo 3 land
                                ' part, without rounding the root. For example, terreno 250 with
                                ' testada 10 gives √100 = 10, and a rate of 80 gives 800.00.
                                Wvalor = Math.Round(Math.Sqrt(((fracao * testada) / 25)) * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(Math.Sqrt(((terreno * testada) / 25)) * WvalorAux, 2)

                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If
                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If

                        If InscricaoP = "" Then
                            GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)
                        Else
                            GravarVenalTerritorialInscricao(exercicio, Inscricao, Wvalor)
                        End If
                    End If

                    ' Land items on table "1 " price the fraction or the lot area by setor.
                    ' Several firm-specific land-size reductions, the five-year surcharge for firm
                    ' 90, and the frontage cut for firm 90 are then applied.
                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "1 " Or drw1("item").ToString = "fracao_terreno" And Mid(drw1("tabela_calculo"), 1, 2) = "1 " Then
                        If terreno > 0 Then
                            WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)

                            If fracao > 0 Then
                                Wvalor = Math.Round(fracao * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(terreno * WvalorAux, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If
                            ' For firm 15, the tests form an else-if chain, so only the largest
                            ' band applies. Above 20000 the value keeps 10%, above 10000 it keeps
                            ' 25%, and above 2000 it keeps half. For example, terreno 15000 worth
                            ' 30000 drops to 7500.
                            If CadSis.WkCodFirma = 15 And terreno > 20000 Then
                                Wvalor = Wvalor - Math.Round((Wvalor * 90) / 100, 2)
                            Else
                                If CadSis.WkCodFirma = 15 And terreno > 10000 Then
                                    Wvalor = Wvalor - Math.Round((Wvalor * 75) / 100, 2)
                                Else
                                    If CadSis.WkCodFirma = 15 And terreno > 2000 Then
                                        Wvalor = Math.Round(Wvalor / 2, 2)
                                    End If
                                End If
                            End If
                            ' For firm 100, the size tests are separate If statements, so a large
                            ' lot collects every factor below its size. For example, terreno 40000
                            ' worth 100000 goes through × 0.3, 0.6, 0.75, 0.85 and 0.95, rounding
                            ' at each step, to 10901.25.
                            If CadSis.WkCodFirma = 100 Then
                                If terreno > 1000 And Wquant_ufm = "S" Then
                                    If terreno > 30000 Then
                                        Wvalor = Math.Round(Wvalor * 0.3, 2)
                                    End If
                                    If terreno > 10000 Then
                                        Wvalor = Math.Round(Wvalor * 0.6, 2)
                                    End If
                                    If terreno > 5000 Then
                                        Wvalor = Math.Round(Wvalor * 0.75, 2)
                                    End If
                                    If terreno > 2000 Then
                                        Wvalor = Math.Round(Wvalor * 0.85, 2)
                                    End If
                                    If terreno > 1000 Then
                                        Wvalor = Math.Round(Wvalor * 0.95, 2)
                                    End If

                                End If
                            End If
                            If CadSis.WkCodFirma = 110 Then

                                If exercicio = 2022 Then Wvalor = Math.Round((Wvalor * 0.3), 2)
                                If exercicio = 2023 Then Wvalor = Math.Round((Wvalor * 0.5), 2)
                                If exercicio = 2024 Then Wvalor = Math.Round((Wvalor * 0.6), 2)
                                If exercicio = 2025 Then Wvalor = Math.Round((Wvalor * 0.7), 2)
                                If exercicio = 2026 Then Wvalor = Math.Round((Wvalor * 0.8), 2)
                                If exercicio = 2027 Then Wvalor = Math.Round((Wvalor * 0.9), 2)
                                If exercicio >= 2028 Then Wvalor = Math.Round((Wvalor * 1), 2)
                            End If

                            ' For firm 90, a land-only property flagged by VerificaCincoAnos gets
                            ' its rate raised by 20%. For example, a rate of 1.5 becomes 1.8.
                            If CadSis.WkCodFirma = 90 Then
                                If StringE = "T" Then
                                    If WCincoAnos = "S" Then
                                        WvalorR = Math.Round(((WvalorR * 20) / 100) + WvalorR, 2)
                                    End If
                                End If
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)

                            If CadSis.WkCodFirma = 90 Then
                                If frente >= 30 Then
                                    If StringE = "P" Then
                                        Wvalorv = Math.Round(Wvalorv * 0.8, 2)
                                    Else
                                        Wvalorv = Math.Round(Wvalorv * 0.6, 2)
                                    End If
                                End If

                            End If
                        Else
                            Wvalor = 0
                        End If
                        ' For firm 62, when an earlier building item set the flag, this land item
                        ' is zeroed and not written. Its tax and gross values are then 0, so
                        ' nothing is recorded for it at the end of the loop. The flag is then
                        ' cleared.
                        If wvalorpredial = "S" And CadSis.WkCodFirma = 62 Then
                            Wvalorv = 0
                            Wvalor = 0
                            WvalorAux = 0
                            wvalorpredial = ""
                        Else

                            If InscricaoP = "" Then
                                GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)
                            Else
                                GravarVenalTerritorialInscricao(exercicio, Inscricao, Wvalor)
                            End If
                        End If

3:
                    End If


                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 1) = "7" Then
                        If terreno > 0 Then

                            WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)

                            Wvalor = Math.Round(terreno * WvalorAux, 2)
                            ' The land value is multiplied by the three terrain coefficients. For
                            ' example, terreno 300 at rate 50 is 15000, and with factors 0.9, 1.0
                            ' and 1.1 it becomes 14850.00. Any zero coefficient gives 0.
                            Wvalor = Math.Round(Wvalor * topografia * pedologia * frente, 2)

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If
                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)


                        Else
                            Wvalor = 0
                        End If
                        GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)

                    End If

                    If drw1("item").ToString = "Terreno_Proporcional_Unid" And Mid(drw1("tabela_calculo"), 1, 1) = "1" Then
                        If terreno > 0 Then
                            Dim WPercentConst As Decimal
                            Dim dCalculoFinalTerreno As Decimal
                            WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)

                            ' With a unit area, land is taken in proportion to its built area over the total
                            ' built area. For example, unidade 200 and unidadeEdificacao 50 give
                            ' 25.00%, so a terreno of 600 becomes 150 m² before the setor value is
                            ' applied. A zero unidade with a nonzero unidadeEdificacao throws and
                            ' ends the run.
                            If unidadeEdificacao > 0 And unidade <> unidadeEdificacao Then
                                WPercentConst = 0
                                dCalculoFinalTerreno = 0
                                WPercentConst = Math.Round((unidadeEdificacao * 100) / unidade, 2)
                                dCalculoFinalTerreno = (terreno / 100) * WPercentConst
                                Wvalor = Math.Round(dCalculoFinalTerreno * WvalorAux, 2)
                            Else
                                Wvalor = Math.Round(terreno * WvalorAux, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If


                            If dtor = 2 And CadSis.WkCodFirma = 95 Then
                                WvalorR = 2
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If
                        GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)

                    End If

                    ' Table "4" prices the square-root measure of the whole lot. The same measure
                    ' for the fraction is stored in Wvfp for later items but is not used in this
                    ' item's value. For example, terreno 360 with testada 10 gives √144 = 12, and
                    ' a rate of 50 gives 600.00.
                    If drw1("item").ToString = "terreno" And Mid(drw1("tabela_calculo"), 1, 1) = "4" Then

                        If terreno > 0 Then
                            Dim decimais As Decimal
                            WvalorAux = BuscaSetor(Cadastroi, exercicio, codigosetor, StringE, Wquant_ufm)
                            decimais = 0
                            decimais = Math.Sqrt(((terreno * testada) / 25))
                            decimais = Math.Round(decimais, 2)
                            Wvalor = Math.Round(decimais * WvalorAux, 2)

                            If fracao > 0 Then
                                decimais = Math.Sqrt(((fracao * testada) / 25))
                                decimais = Math.Round(decimais, 2)
                                Wvfp = Math.Round(decimais * WvalorAux, 2)
                            End If

                            If unidade > 0 Then
                                WvalorR = drw1("valor_predial")
                            Else
                                WvalorR = drw1("valor")
                            End If

                            If dValorVenal > 0 Then
                                Wvalor = Math.Round(Wvalor - ((Wvalor * dValorVenal) / 100), 2)
                            End If

                            Wvalorv = Math.Round(((Wvalor * WvalorR) / 100), 2)
                        Else
                            Wvalor = 0
                        End If

                        GravarVenalTerritorial(exercicio, Cadastroi, Wvalor)

                    End If

                    ' Per-meter frontage charges run only when one of the two rate columns is
                    ' nonzero. They produce a tax amount without an assessed value. For example,
                    ' testada 12 at a rate of 3.5 gives 42.00.
                    If drw1("item").ToString = "testada_imovel" And Mid(drw1("tabela_calculo"), 1, 1) = "" And (drw1("valor") <> 0 Or drw1("valor_predial") <> 0) Then

                        If StringE = "T" Then
                            WvalorAux = drw1("valor")
                        Else
                            WvalorAux = drw1("valor_predial")
                        End If

                        If testada > 0 And WvalorAux > 0 Then
                            Wvalorv = Math.Round(testada * WvalorAux, 2)
                            Wvalor = 0
                        Else
                            Wvalor = 0
                            Wvalorv = 0
                        End If

                    End If


                    If drw1("item").ToString = "testada_taxa" And (Mid(drw1("tabela_calculo"), 1, 1) = "" Or Mid(drw1("tabela_calculo"), 1, 2) = "13") And (drw1("valor") <> 0 Or drw1("valor_predial") <> 0) Then

                        If StringE = "T" Then
                            WvalorAux = drw1("valor")
                        Else
                            WvalorAux = drw1("valor_predial")
                        End If

                        ' When no tax frontage is recorded, the property frontage is used. The new
                        ' value stays in testada_taxa for the later items of this property.
                        If testada_taxa = 0 And testada > 0 Then
                            testada_taxa = testada
                        End If
                        If (testada_taxa > 0) And WvalorAux > 0 Then
                            Wvalorv = Math.Round((testada_taxa * WvalorAux), 2)
                            Wvalor = 0
                        Else
                            Wvalor = 0
                            Wvalorv = 0
                        End If
                        ' On table "13", the frontage charge is also multiplied by the land
                        ' fraction when there is one.
                        If Mid(drw1("tabela_calculo"), 1, 2) = "13" Then
                            If fracao > 0 Then
                                Wvalorv = Math.Round(Wvalorv * fracao, 2)
                            End If
                        End If
                    End If

                    If drw1("item").ToString = "testada_fracao" And Mid(drw1("tabela_calculo"), 1, 1) = "" And (drw1("valor") <> 0 Or drw1("valor_predial") <> 0) Then

                        If StringE = "T" Then
                            WvalorAux = drw1("valor")
                        Else
                            WvalorAux = drw1("valor_predial")
                        End If

                        ' The tax frontage, when set, replaces the property frontage. That
                        ' frontage is then scaled to the unit's share in the same way as the table
                        ' "10" land item. For example, testada 20 with unidade 50 and fracao 200
                        ' becomes 5.
                        If testada_taxa > 0 Then
                            testada = testada_taxa
                        End If
                        If testada > 0 And WvalorAux > 0 Then
                            fracao = VerificaFracao(exercicio, Inscricao)
                            If fracao <> unidade Then
                                testada = testada * (unidade / fracao)
                            End If
                            Wvalorv = Math.Round(testada * WvalorAux, 2)
                            Wvalor = 0
                        Else
                            Wvalor = 0
                            Wvalorv = 0
                        End If

                    End If

                    ' A building item with an empty table prices the unit or total built area at
                    ' valor_predial per square meter.
                    If drw1("item").ToString = "edificacao" And Mid(drw1("tabela_calculo"), 1, 1) = "" And (drw1("valor") <> 0 Or drw1("valor_predial") <> 0) Then
                        If unidade > 0 Then
                            WvalorAux = drw1("valor_predial")
                            If unidadeEdificacao > 0 Then
                                Wvalorv = Math.Round(unidadeEdificacao * WvalorAux, 2)
                            Else
                                Wvalorv = Math.Round(unidade * WvalorAux, 2)
                            End If


                            Wvalor = 0
                        Else
                            Wvalor = 0
                            Wvalorv = 0
                        End If

                    End If

                    ' Table "5" builds the per-meter rate from valor times the municipal index.
                    ' For example, valor 2 with an index of 1.5 on 100 m² gives 300.00.
                    If drw1("item").ToString = "edificacao_unidade" And Mid(drw1("tabela_calculo"), 1, 1) = "5" And drw1("valor") <> 0 Then
                        ValorIndiceMun = 0
                        ValorIndiceMun = BuscaIndiceMunicipio(exercicio)
                        If unidade > 0 Then

                            WvalorAux = drw1("valor")
                            If unidadeEdificacao > 0 Then
                                Wvalorv = Math.Round((WvalorAux * ValorIndiceMun) * unidadeEdificacao, 2)
                            Else
                                Wvalorv = Math.Round((WvalorAux * ValorIndiceMun) * unidade, 2)
                            End If


                            Wvalor = 0
                        Else
                            Wvalor = 0
                            Wvalorv = 0
                        End If

                    End If


                    ' For firm 15, the Fixo charge is a multiple of the unit value chosen by
                    ' property type and setor. Six or seven times applies for types 0 or 2, and
                    ' nine or eleven times for types 3 and above, with setor 2 lower than setor 1.
                    ' Other combinations leave the item at 0, so it is not written.
                    If CadSis.WkCodFirma = 15 Then
                        If drw1("item").ToString = "Fixo" Then
                            Wvalor = 0
                            If unidade > 0 And (dtor = 2 Or dtor = 0) And codigosetor = 2 Then
                                Wvalorv = Math.Round((6) * WUfmCalc, 2)
                                Wvalor = 0
                                WvalorAux = Math.Round((6) * WUfmCalc, 2)
                            End If


                            If unidade > 0 And (dtor = 2 Or dtor = 0) And codigosetor = 1 Then
                                Wvalorv = Math.Round((7) * WUfmCalc, 2)
                                Wvalor = 0
                                WvalorAux = Math.Round((7) * WUfmCalc, 2)
                            End If
                            If unidade > 0 And dtor >= 3 And codigosetor = 2 Then
                                Wvalorv = Math.Round((9) * WUfmCalc, 2)
                                Wvalor = 0
                                WvalorAux = Math.Round((9) * WUfmCalc, 2)
                            End If


                            If unidade > 0 And dtor >= 3 And codigosetor = 1 Then
                                Wvalorv = Math.Round((11) * WUfmCalc, 2)
                                Wvalor = 0
                                WvalorAux = Math.Round((11) * WUfmCalc, 2)
                            End If

                        End If

                    Else
                        If drw1("item").ToString = "Fixo" Then
                            ' For firm 45, the flat charge is the sub-point weight times
                            ' valor_predial.
                            If Not IsDBNull(drw1("ponto_iptu")) And CadSis.WkCodFirma = 45 Then

                                Dim wPesoSubPonto As Integer = BuscaPesoSubPonto(exercicio, Cadastroi, drw1("ponto_iptu"))
                                Wvalorv = wPesoSubPonto * drw1("valor_predial")
                                Wvalor = 0
                                WvalorAux = wPesoSubPonto * drw1("valor_predial")
                            Else
                                ' Other firms charge the flat valor for land-only properties and
                                ' valor_predial for built ones. The same amount is recorded as the
                                ' unit value.
                                If StringE = "T" Then
                                    Wvalorv = drw1("valor")
                                    Wvalor = 0
                                    WvalorAux = drw1("valor")
                                Else
                                    Wvalorv = drw1("valor_predial")
                                    Wvalor = 0
                                    WvalorAux = drw1("valor_predial")
                                    ' For firm 11, from the session exercise threshold shown,
                                    ' property types 2 and 3 record fixed unit values. The charged
                                    ' amount stays the column value.
                                    If CadSis.WkCodFirma = 11 And CadSis.WkExercicio >= 2025 Then
                                        If dtor = 2 Then WvalorAux = 180
                                        If dtor = 3 Then WvalorAux = 228

                                    End If

                                End If
                            End If

                        End If
                    End If

                    ' This branch uses tiered per-meter charges: land-only properties use the lot
                    ' area, and built properties use the built area with a rate set by property
                    ' type. Above 50 m², the area times the tier rate is charged. For example, a
                    ' land-only lot of 80 m² gives 80 × 0.42 = 33.60.
                    If drw1("item").ToString = "terreno\edificacao" And Mid(drw1("tabela_calculo"), 1, 1) = "" Then
                        Dim qtarea As Decimal = 0
                        Wvalorv = 0
                        If StringE = "T" Then
                            qtarea = terreno
                            If terreno <= 50 Then
                                Wvalorv = 1.5
                            Else
                                WvalorAux = 0.42
                            End If
                        Else
                            qtarea = unidade
                            If dtor = 3 Then
                                If unidade <= 50 Then
                                    Wvalorv = 2.5
                                Else
                                    WvalorAux = 0.69
                                End If
                            Else
                                If dtor = 2 Or dtor = 4 Then
                                    If unidade <= 50 Then
                                        Wvalorv = 3.5
                                    Else
                                        WvalorAux = 0.97
                                    End If
                                Else
                                    If unidade <= 50 Then
                                        Wvalorv = 4
                                    Else
                                        WvalorAux = 1.11
                                    End If

                                End If
                            End If
                        End If

                        If qtarea > 0 And WvalorAux > 0 Then
                            If Wvalorv = 0 Then Wvalorv = Math.Round(qtarea * WvalorAux, 2)
                            Wvalor = 0
                        Else
                            Wvalor = 0
                            Wvalorv = 0
                        End If

                    End If

                    ' For firms 101 and 201, certain tributos are dropped when VerificaPonto
                    ' returns "N" for the linked point on this property.
                    If CadSis.WkCodFirma = 101 Then
                        If CodTributo = 15 Then 'obras de arte
                            If VerificaPonto(exercicio, Cadastroi, 16) = "N" Then
                                Wvalorv = 0
                            End If

                        End If


                    End If

                    If CadSis.WkCodFirma = 201 Then
                        If CodTributo = 18 Then 'obras de arte
                            If VerificaPonto(exercicio, Cadastroi, 26) = "N" Then
                                Wvalorv = 0
                            End If

                        End If

                        If CodTributo = 16 Then 'obras de arte
                            If VerificaPonto(exercicio, Cadastroi, 15) = "N" Then
                                Wvalorv = 0
                            End If

                        End If

                        If CodTributo = 15 Then 'obras de arte
                            If VerificaPonto(exercicio, Cadastroi, 16) = "N" Then
                                Wvalorv = 0
                            End If
                        End If



                    End If

                    ' WvalorTributo keeps the gross amount before exemption and discounts, so it
                    ' is still recorded when the charged value becomes 0.
                    WvalorTributo = Wvalorv
                    Wisencao = ""
                    ' The first character of the exemption setting decides what is exempt. A value
                    ' of 1 clears items of tipo 1 and 3, a value of 2 clears tipo 2, and a value
                    ' of 0 clears every item.
                    If Isencao > 0 Then
                        Wisencao = BuscaIsencao(Isencao, 2)
                        If drw1("tipo").ToString = 1 And Mid(Wisencao, 1, 1) = "1" Then
                            Wvalorv = 0
                        End If
                        If drw1("tipo").ToString = 2 And Mid(Wisencao, 1, 1) = "2" Then
                            Wvalorv = 0
                        End If
                        If drw1("tipo").ToString = 3 And Mid(Wisencao, 1, 1) = "1" Then
                            Wvalorv = 0
                        End If
                        If Mid(Wisencao, 1, 1) = "0" Then
                            Wvalorv = 0
                        End If
                    End If

                    ' The IPTU discount applies to items of tipo 1 and 3, and the TSU discount to
                    ' tipo 2. For example, 200.00 with a 15% discount becomes 170.00.
                    If dIptu <> 0 Or dTsu <> 0 Then
                        If (drw1("tipo").ToString = 1 Or drw1("tipo").ToString = 3) And dIptu <> 0 Then
                            Wvalorv = Math.Round(Wvalorv - ((Wvalorv * dIptu) / 100), 2)
                        End If
                        If drw1("tipo").ToString = 2 And dTsu <> 0 Then
                            Wvalorv = Math.Round(Wvalorv - ((Wvalorv * dTsu) / 100), 2)
                        End If

                    End If
                    ' A reference value is written only when the unit value is nonzero and the
                    ' item is flagged for it. Built properties use tributo 1, and land-only
                    ' properties use tributo 2.
                    If WUfmCalc <> 0 Then

                        If Not IsDBNull(drw1("calculo_valor_referencia")) Then
                            WValorReferencia = drw1("calculo_valor_referencia")
                        End If
                        If unidade > 0 Then
                            If drw1("tributo") = 1 And WValorReferencia = "S" Then
                                If Not IsDBNull(drw1("quant_ufm")) AndAlso drw1("quant_ufm") <> "" Then
                                    If unidadeEdificacao > 0 Then
                                        ' CInt rounds quant_ufm to a whole number. For example, a
                                        ' unit value of 100 with quant_ufm 2 on 75 m² gives 15000.
                                        ValorCalcUFM = (WUfmCalc * (CInt(drw1("quant_ufm"))) * unidadeEdificacao)
                                    Else
                                        ValorCalcUFM = (WUfmCalc * (CInt(drw1("quant_ufm"))) * unidade)
                                    End If
                                    GravarValorReferencia(CadSis.WkExercicio, Cadastroi, ValorCalcUFM)
                                End If
                            End If
                        Else
                            If terreno > 0 Then
                                If drw1("tributo") = 2 And WValorReferencia = "S" Then
                                    If Not IsDBNull(drw1("percent_ufm")) AndAlso drw1("percent_ufm") <> "" Then
                                        ' For example, a unit value of 100 with percent_ufm 5 on
                                        ' 300 m² gives 1500. Without percent_ufm, the reference
                                        ' value is still written, with the 0 set at the start of
                                        ' the item.
                                        ValorCalcUFM = (WUfmCalc * (Convert.ToDecimal(drw1("percent_ufm")) / 100)) * terreno
                                    End If
                                    GravarValorReferencia(CadSis.WkExercicio, Cadastroi, ValorCalcUFM)
                                End If
                            End If
                        End If
                    End If

                    ' An item is recorded when its assessed, charged or gross value is positive.
                    ' An exempt item with a gross amount is therefore still written with a charged
                    ' value of 0.
                    If Wvalor > 0 Or Wvalorv > 0 Or WvalorTributo > 0 Then
                        ' For firm 21, tributos above 2 are recorded only when the property has a
                        ' sub-point for that tributo.
                        If CadSis.WkCodFirma = 21 And CodTributo > 2 Then
                            If VerificaSubPontos(exercicio, Cadastroi, CodTributo, 1) = 0 Then

                                GoTo 1000
                            End If
                        End If

                        ' For firm 20, items of tipo 1 are reduced by a factor chosen by land-size
                        ' band and exercise, with smaller factors for larger lots. Lots outside
                        ' the bands and exercises shown keep their value.
                        If CadSis.WkCodFirma = 20 And drw1("tipo").ToString = 1 Then
                            If terreno >= 2000 And terreno <= 5000 And exercicio = 2024 Then Wvalorv = Math.Round(Wvalorv * 0.5, 2)
                            If terreno >= 2000 And terreno <= 5000 And exercicio = 2025 Then Wvalorv = Math.Round(Wvalorv * 0.65, 2)
                            If terreno >= 2000 And terreno <= 5000 And exercicio = 2026 Then Wvalorv = Math.Round(Wvalorv * 0.85, 2)
                            If terreno >= 5001 And terreno <= 10000 And exercicio = 2024 Then Wvalorv = Math.Round(Wvalorv * 0.4, 2)
                            If terreno >= 5001 And terreno <= 10000 And exercicio = 2025 Then Wvalorv = Math.Round(Wvalorv * 0.6, 2)
                            If terreno >= 5001 And terreno <= 10000 And exercicio = 2026 Then Wvalorv = Math.Round(Wvalorv * 0.8, 2)
                            If terreno > 10000 And exercicio = 2024 Then Wvalorv = Math.Round(Wvalorv * 0.3, 2)
                            If terreno > 10000 And exercicio = 2025 Then Wvalorv = Math.Round(Wvalorv * 0.5, 2)
                            If terreno > 10000 And exercicio = 2026 Then Wvalorv = Math.Round(Wvalorv * 0.7, 2)
                        End If

                        ' Grouped properties record under the inscription and pass the main
                        ' registration found earlier.
                        If InscricaoP = "" Then
                            Gravar(exercicio, Cadastroi, Inscricao, CodTributo, WvalorAux, Wvalorv, Wvalor, ValorCalcUFM, WvalorTributo, Isencao)
                        Else

                            GravarIncricao(exercicio, Inscricao, CodTributo, WvalorAux, Wvalorv, Wvalor, qinscricao, ValorCalcUFM, WvalorTributo, Isencao)

                        End If
                    End If

1000:
                Next
                ' The expediente (tributo 99) is written once per property after all its items,
                ' and only for properties outside a grouped inscription and with at least one
                ' item. Wisencao here is the one left by the last item processed.
                If InscricaoP = "" Then
                    ' Properties with exemption code 0 or 1 get the expediente as a charged
                    ' amount, unless the exemption setting starts with "0" or a TSU discount is
                    ' present.
                    If Isencao <= 1 Then
                        If expediente <> 0 And DsSqlCalculo2.Tables(0).Rows.Count > 0 Then
                            'tributo 99 EXPEDIENTE nao calcula se tiver que dividir o bloco
                            If CadSis.WkCodFirma = 21 Then
                                If VerificaSubPontos(exercicio, Cadastroi, 99, 1) = 0 Then

                                    GoTo naograva
                                End If

                            End If

                            If Mid(Wisencao, 1, 1) <> "0" And dTsu = 0 Then
                                Gravar(exercicio, Cadastroi, Inscricao, 99, 0, expediente, 0, expediente, expediente, Isencao)
                            End If
                        End If
                    Else
                        ' Properties with a higher exemption code record the expediente as a gross
                        ' amount with a charged value of 0.
                        If expediente <> 0 And DsSqlCalculo2.Tables(0).Rows.Count > 0 Then
                            'tributo 99 EXPEDIENTE nao calcula se tiver que dividir o bloco
                            If CadSis.WkCodFirma = 21 Then
                                If VerificaSubPontos(exercicio, Cadastroi, 99, 1) = 0 Then

                                    GoTo naograva
                                End If

                            End If
                            Gravar(exercicio, Cadastroi, Inscricao, 99, 0, 0, 0, expediente, expediente, Isencao)
                        End If
                    End If
                End If
                ' The item list is released before the next property queries it again. A jump to
                ' naograva skips this release.
                DsSqlCalculo2 = Nothing
                da2a = Nothing
naograva:
2000:           My.Application.DoEvents()
            Next
            ' The progress label is cleared once every selected property has been processed.
            FrmCalculoIptu.lblcalculo.Text = ""
            FrmCalculoIptu.lblcalculo.Refresh()
            Return StringCalc


        Catch ex As Exception
            ' The error is shown to the user and the caller receives "Erro". Properties written
            ' before the failure keep their values.
            MsgBox(ex.Message)
            Return "Erro"

        End Try

    End Function

End Class
