' Builds the fixed-width record lines of a text file: A tariff bands, A13 automatic-debit notices,
' A14 reading histories per property, a single B line and C anomaly codes, plus the 19-character
' start of a collection barcode. Each builder reads its rows through objArquivoTexto, pads every
' field to a set width and returns an ArrayList of lines, except GerarStringB, which returns one
' string. CadSis.WkCodFirma picks per-firm band limits, value types and sewage values, and
' CadSis.WKUfm scales tariff values when it is above zero. The longer builders write progress to
' the wait form through SplashScreenManager.Default and call Application.DoEvents so that it keeps
' repainting. Decimal fields come from culture-dependent N2/N4 formatting followed by separator
' swaps, so the running culture decides their exact text.
Imports DevExpress.XtraSplashScreen
Imports MySql.Data.MySqlClient
Imports System.Text


Partial Public Class FrmAguaArquivoTexto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Emits one A13 line per row whose debito_automatico column holds exactly "Sim". Rows where it
    ''' is null or holds any other value produce nothing, so an empty table or a table with no "Sim"
    ''' rows gives an empty list.
    ''' </summary>
    Protected Function GerarStringA13Debito(ByVal dt As DataTable)
        Dim lista As New ArrayList

        ' seq is never incremented here, so the two-digit sequence on every A13 line is "01".
        Dim seq As Integer = 1
        For Each dr As DataRow In dt.Rows
            Dim linhaA13 As String = ""
            If Not IsDBNull(dr.Item("debito_automatico")) Then
                If dr.Item("debito_automatico") = "Sim" Then
                    linhaA13 += "A13"
                    ' PadLeft only adds zeros and never cuts. A cadastro longer than 15 characters
                    ' widens the line and shifts every field after it.
                    linhaA13 += dr.Item("cadastro").ToString.PadLeft(15, "0")
                    linhaA13 += "02"
                    linhaA13 += seq.ToString.PadLeft(2, "0")
                    ' The message is shorter than 256 characters, so it is padded with spaces.
                    ' With a cadastro of up to 15 characters, each line is 3 + 15 + 2 + 2 + 256 =
                    ' 278 characters long.
                    linhaA13 += "CONTA EM DEBITO AUTOMATICO".PadRight(256, " ")
                    lista.Add(linhaA13)
                End If
            End If
        Next
        Return lista
    End Function

    ''' <summary>
    ''' Looks up the collection type by id and builds the start of a barcode from its first row. The
    ''' result is the product digit, the segment digit, the value-type digit, the currency digit,
    ''' eleven zero digits for the value and four digits for the agreement number. An id with no
    ''' rows returns an empty string.
    ''' </summary>
    Protected Function GerarCodigoBarras(ByVal idArrecadacao As Integer)
        Dim codigoBarras As String = ""

        Dim dt As DataTable = objArquivoTexto.BuscarTipoArrecadacao(idArrecadacao)
        If dt.Rows.Count > 0 Then
            codigoBarras += "8" 'Identificação do tipo do produto (8 = Arrecadação)

            'Identificacao Tipo de Segmento do Serviço (1 = adiministracao publica, 2 = saneamento)
            If Not IsDBNull(dt.Rows(0).Item("segmento")) Then
                ' The test ignores case, so "saneamento" also gives segment 2. A null segment or
                ' any other text gives 1.
                If dt.Rows(0).Item("segmento").ToString.ToUpper = "SANEAMENTO" Then
                    codigoBarras += "2"
                Else
                    codigoBarras += "1"
                End If
            Else
                codigoBarras += "1"
            End If
            codigoBarras += "6" 'Identificacao do valor efetivo ou de referencia (6 = valor efetivo, 7 = valor de referencia)
            codigoBarras += "0" 'Identificacao da moeda (reservado banco, no caso SICOOB)
            codigoBarras += "00000000000" 'Valor
            If Not IsDBNull(dt.Rows(0).Item("convenio_cedente")) Then
                ' A convenio_cedente of 37 becomes "0037", which makes 19 characters in total. A
                ' value longer than four digits is not cut and lengthens the result.
                codigoBarras += dt.Rows(0).Item("convenio_cedente").ToString.PadLeft(4, "0") 'Identificacao da empresa/orgao (numero proprio da empresa no servico de arrecadacao)
            Else
                codigoBarras += "0000"
            End If
        End If
        Return codigoBarras
    End Function

    ''' <summary>
    ''' Same layout as GerarCodigoBarras, but the segment digit is fixed at 2. The agreement number
    ''' comes from BuscarConvenioArr instead of a per-id lookup, so no empty-result case exists
    ''' here.
    ''' </summary>
    Protected Function GerarCodigoBarrasArrec()
        Dim codigoBarras As String = ""

        codigoBarras += "8" 'Identificação do tipo do produto (8 = Arrecadação)
        codigoBarras += "2"
        codigoBarras += "6" 'Identificacao do valor efetivo ou de referencia (6 = valor efetivo, 7 = valor de referencia)
        codigoBarras += "0" 'Identificacao da moeda (reservado banco, no caso SICOOB)
        codigoBarras += "00000000000" 'Valor

        codigoBarras += objArquivoTexto.BuscarConvenioArr().ToString.PadLeft(4, "0") 'Identificacao da empresa/orgao (numero proprio da empresa no servico de arrecadacao)

        Return codigoBarras
    End Function

    ''' <summary>
    ''' For each property row in dt, loads its earlier readings up to the given year and month. It
    ''' writes one A14 line per reading, with the days covered by the reading and the daily average
    ''' consumption.
    ''' </summary>
    Protected Function GerarStringA14(ByVal dt As DataTable, ByVal anoParam As Integer, ByVal mesParam As Integer)
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A14")
        Dim lista As New ArrayList

        Try
            Dim seq As Integer = 1
            For Each dr As DataRow In dt.Rows
                Application.DoEvents()
                Dim dias As Integer = 0
                Dim consumoMedia As Decimal = 0
                Dim linhaA14 As String = ""
                ' Each property gets its own reading table. Later code reaches back into this
                ' table by index, so it relies on dtLeituras keeping the order in which the rows
                ' were returned.
                Dim dtLeituras As DataTable = objArquivoTexto.BuscarParametrosLeiturasAnteriores(dr.Item("cadastro"), anoParam, mesParam)
                ' cont is the 1-based position of the current reading inside dtLeituras. It
                ' restarts at 1 for each property, serves as the line sequence, and cont - 2
                ' indexes the previous reading.
                Dim cont As Integer = 1
                For Each drLeitura As DataRow In dtLeituras.Rows
                    Application.DoEvents()
                    Dim dataLeitura As Date
                    Dim dataAnterior As Date
                    ' diasSum is set back to 30 for every reading, so a February override from one
                    ' row does not carry into the next.
                    Dim diasSum As Integer = 30
                    Dim dataLeituraStr As String = ""
                    If Not drLeitura Is Nothing Then
                        If Not IsDBNull(drLeitura.Item("dataleitura")) Then
                            dataLeitura = CType(drLeitura.Item("dataleitura"), Date)
                        Else
                            ' A missing reading date falls back to the first day of the row's
                            ' month. The text "01/mm/yyyy" is converted with the current culture,
                            ' which must read day before month for this result to hold.
                            dataLeitura = CType("01/" & drLeitura.Item("mes") & "/" & drLeitura.Item("exercicio"), Date)
                        End If
                        Application.DoEvents()
                        'Se a dataleitura do select vier nula, então
                        'usamos como dataLeitura aquela efetuada no balancete referente ao período.
                        If IsDBNull(drLeitura.Item("dataleitura")) Then
                            dias = 30
                            ' Writing the first-of-month date back into the row gives the next
                            ' reading a date when it looks up its predecessor at cont - 2.
                            drLeitura.Item("dataleitura") = New Date(drLeitura.Item("exercicio"), drLeitura.Item("mes"), 1)
                        Else
                            If cont = 1 Then
                                ' For the first reading, both dates come from the same column, so
                                ' DateDiff gives 0. The zero guard further down then turns this
                                ' into 1 day.
                                dias = System.Convert.ToInt32(DateDiff(DateInterval.Day, dataLeitura, CDate(drLeitura.Item("dataleitura"))))
                            Else
                                If IsDBNull(dtLeituras.Rows(cont - 2).Item("dataleitura")) Then
                                    dias = 30
                                    dataAnterior = New Date(drLeitura.Item("exercicio"), drLeitura.Item("mes"), 28)
                                Else
                                    ' If the row's exercicio is neither the year of its reading
                                    ' date nor that year plus one, the date is rebuilt as day 30
                                    ' of the row's month, or day 28 for February.
                                    If drLeitura.Item("exercicio") <> dataLeitura.Year And drLeitura.Item("exercicio") <> dataLeitura.Year + 1 Then
                                        If drLeitura.Item("mes") = 2 Then
                                            diasSum = 28
                                        End If
                                        dataLeitura = New Date(drLeitura.Item("exercicio"), drLeitura.Item("mes"), diasSum)
                                        ' A rebuilt date that lands on a weekend moves forward to
                                        ' the next Monday. A Saturday the 30th becomes the 2nd of
                                        ' the following month.
                                        If dataLeitura.DayOfWeek = DayOfWeek.Saturday Then
                                            dataLeitura = dataLeitura.AddDays(2)
                                        ElseIf dataLeitura.DayOfWeek = DayOfWeek.Sunday Then
                                            dataLeitura = dataLeitura.AddDays(1)
                                        End If
                                        Application.DoEvents()
                                    End If

                                    Application.DoEvents()
                                    ' The previous reading's date is kept if its year equals that
                                    ' row's exercicio or exercicio + 1. Otherwise it is rebuilt
                                    ' from that row's month and year with the same day-28/day-30
                                    ' and weekend rules.
                                    If dtLeituras(cont - 2)("exercicio") <> dtLeituras.Rows(cont - 2)("dataleitura").Year And dtLeituras.Rows(cont - 2)("dataleitura").Year <> dtLeituras(cont - 2)("exercicio") + 1 Then
                                        If dtLeituras(cont - 2)("mes") = 2 Then
                                            diasSum = 28
                                        Else
                                            diasSum = 30
                                        End If
                                        dataAnterior = New Date(dtLeituras(cont - 2)("exercicio"), dtLeituras(cont - 2)("mes"), diasSum)
                                        If dataAnterior.DayOfWeek = DayOfWeek.Saturday Then
                                            dataAnterior = dataAnterior.AddDays(2)
                                        ElseIf dataAnterior.DayOfWeek = DayOfWeek.Sunday Then
                                            dataAnterior = dataAnterior.AddDays(1)
                                        End If
                                        Application.DoEvents()
                                    Else
                                        dataAnterior = dtLeituras.Rows(cont - 2).Item("dataleitura")
                                    End If
                                    Application.DoEvents()
                                    ' DateDiff returns dataAnterior minus dataLeitura in days. It
                                    ' is positive only when the previous row's date falls after
                                    ' the current one; a negative result is replaced by 30. For
                                    ' example, a current date of the 10th and a previous date on
                                    ' the 9th of the next 30-day month give 30.
                                    dias = System.Convert.ToInt32(DateDiff(DateInterval.Day, dataLeitura, dataAnterior))
                                    If dias < 0 Then
                                        dias = 30
                                    End If
                                    Application.DoEvents()
                                End If
                            End If
                            Application.DoEvents()
                        End If
                        Application.DoEvents()
                    Else
                        dias = 1
                    End If

                    Application.DoEvents()
                    ' This prevents division by zero. Both the first reading and two equal dates
                    ' end up counting as 1 day, so the average equals the consumption itself.
                    If dias = 0 Then
                        dias = 1
                    End If
                    consumoMedia = drLeitura.Item("consumo") / dias

                    Application.DoEvents()
                    linhaA14 = ""
                    linhaA14 += "A14"
                    linhaA14 += dr.Item("cadastro").ToString.PadLeft(15, "0")
                    ' The sequence field uses cont, the reading's position, not seq.
                    linhaA14 += cont.ToString.PadLeft(2, "0")

                    ' Month and year go in a 20-character field, so month 3 of 2020 becomes
                    ' "03/2020" followed by 13 spaces.
                    linhaA14 += (drLeitura.Item("mes").ToString.PadLeft(2, "0") & "/" & drLeitura.Item("exercicio")).ToString.PadRight(20, " ")
                    ' CInt rounds the consumption. "#0000" gives at least four digits, and the pad
                    ' makes five, so 7 becomes "00007".
                    linhaA14 += CInt(drLeitura.Item("consumo")).ToString("#0000").PadLeft(5, "0")
                    linhaA14 += dias.ToString.PadLeft(4, "0")

                    ' The average is written with two decimals and "." as the decimal separator,
                    ' padded to eight chars, following the N2 rule used in MontarLinhaA.
                    linhaA14 += String.Format("{0:N2}", consumoMedia).Replace(".", "").PadLeft(8, "0").Replace(",", ".")
                    ' With a culture that uses "," for decimals, an average of 0.5 formats as
                    ' "0,50", pads to "00000,50" and is written as "00000.50".
                    linhaA14 += drLeitura.Item("codigo_anormalidade").ToString.PadLeft(4, "0")
                    linhaA14 += "LIDO".PadRight(15, " ")
                    linhaA14 += drLeitura.Item("leitura_anterior").ToString.PadLeft(8, "0")
                    linhaA14 += "".PadRight(10, " ")

                    cont += 1

                    lista.Add(linhaA14)
                    Application.DoEvents()
                Next
                ' seq is counted per property but is not written into any A14 field.
                seq += 1
                Application.DoEvents()
            Next

        Catch ex As Exception
            ' Any failure ends the whole A14 pass. The message stays on the wait screen for about
            ' 11 seconds while the UI thread sleeps, then the error is passed to the caller.
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A14. ")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
            Throw
        End Try


        Return lista
    End Function

    ''' <summary>
    ''' Maps source category codes to file codes: "0"→"1", "1"→"2", "2"→"3", "3"/"4"/"6"→"5",
    ''' "5"→"4". Any other value, including an empty string, is returned unchanged.
    ''' </summary>
    Protected Function ConverterCategoria(ByVal categoria As String)
        If categoria = "0" Then ' Residencial
            categoria = "1"
        ElseIf categoria = "1" Then ' Industrial
            categoria = "2"
        ElseIf categoria = "2" Then 'Mista
            categoria = "3"
        ElseIf categoria = "3" Or categoria = "4" Or categoria = "6" Then 'Social
            categoria = "5"
        ElseIf categoria = "5" Then 'Comercial
            categoria = "4"
        End If

        Return categoria
    End Function

    ''' <summary>
    ''' Matching is exact and case-sensitive. "MISTA", "SOCIAL" and every unmatched or lower-case
    ''' description all give "5". The numbering differs from ConverterCategoria ("COMERCIAL" gives
    ''' "2" here), so results of the two functions are not interchangeable.
    ''' </summary>
    Protected Function ConverterCategoriaDesc(ByVal categoriaDesc As String)
        Dim categoria As String

        Select Case categoriaDesc
            Case "RESIDENCIAL"
                categoria = "1"
            Case "COMERCIAL"
                categoria = "2"
            Case "INDUSTRIAL"
                categoria = "3"
            Case "MISTA"
                categoria = "5"
            Case "SOCIAL"
                categoria = "5"
            Case Else
                categoria = "5"
        End Select
        Return categoria
    End Function

    ''' <summary>
    ''' Builds the A tariff lines for a year: three lines for each minimum-consumption row, then
    ''' three for each excess row, with band numbers continuing from one group to the next. Firm 16
    ''' also gets social minimum and social excess lines with padrao 6. The result is sorted before
    ''' it is returned.
    ''' </summary>
    Protected Function GerarStringA(ByVal exercicio As Integer)
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha A")
        Dim lista As New ArrayList
        Dim tipoFuncao As String = "TIPO 1"


        Dim tipoValor As String = "POR M3"

        Try
            Application.DoEvents()
            Dim dtMinimo As DataTable = objArquivoTexto.BuscarParametrosCadMinimoAgua(exercicio)
            Dim dtExcesso As DataTable = objArquivoTexto.BuscarParametrosCadExcessoAgua(exercicio)

            Dim dtSocialMinimo As DataTable = objArquivoTexto.BuscarParametrosCadSocialminimo(exercicio)
            Dim dtSocialExcesso As DataTable = objArquivoTexto.BuscarParametrosCadSocialExcesso(exercicio)

            Dim faixa As Integer = 1
            Dim limiteInicial As Decimal = 0.0
            Dim limiteFinal As Decimal = 0.0

            ' Firms 16, 13 and 113 use "VALOR FIXO" for the minimum bands. Firm 16 also uses
            ' calculation type "TIPO 4" on every line, and firm 13 keeps "TIPO 1".
            If CadSis.WkCodFirma = 16 Then
                tipoValor = "VALOR FIXO"
                tipoFuncao = "TIPO 4"
            End If

            'Alterar conforme orientação contida no e-mail (recebido dia 10.03.2014)
            If CadSis.WkCodFirma = 13 Then
                tipoValor = "VALOR FIXO"
                tipoFuncao = "TIPO 1"
            End If

            If CadSis.WkCodFirma = 113 Then
                tipoValor = "VALOR FIXO"
            End If

            'CONSUMO MINIMO
            If dtMinimo.Rows.Count > 0 Then
                ' Each minimum row closes a band at its quantidade and opens the next just above
                ' it. If quantidade is 10, band 1 runs from 0 to 10 and the next band starts at
                ' 11.
                For Each drMinimo As DataRow In dtMinimo.Rows
                    Application.DoEvents()
                    limiteFinal = drMinimo.Item("quantidade")

                    ' The padrao argument 1, 2 or 3 makes MontarLinhaA read the residential,
                    ' commercial or industrial value columns respectively.
                    lista.Add(MontarLinhaA(drMinimo, 1, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))
                    lista.Add(MontarLinhaA(drMinimo, 2, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))
                    lista.Add(MontarLinhaA(drMinimo, 3, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))

                    faixa += 1 'nova faixa
                    limiteInicial = drMinimo.Item("quantidade") + 1 'limite inferior da faixa
                Next
            End If

            ' Firm 16 adds one social minimum line, padrao 6 and band 1, running from 0 up to the
            ' limiteFinal left by the minimum rows. With an empty social minimum table the line is
            ' left out and the remaining bands still follow.
            If CadSis.WkCodFirma = 16 And dtSocialMinimo.Rows.Count > 0 Then
                limiteInicial = 0.0
                lista.Add(MontarLinhaASoc(dtSocialMinimo.Rows(0), 6, 1, limiteInicial, limiteFinal, tipoValor, tipoFuncao))
            End If
            ' Excess bands are always written as "POR M3", so a fixed value type only reaches the
            ' minimum and social minimum lines.
            tipoValor = "POR M3"
            'CONSUMO EXCEDENTE
            Dim contExc As Integer = 1
            If dtExcesso.Rows.Count > 0 Then
                For Each drExcesso As DataRow In dtExcesso.Rows
                    Application.DoEvents()

                    If CadSis.WkCodFirma = 22 Then
                        ' For firm 22, limits below 51 are shifted up by about ten. A row from 1
                        ' to 10 becomes 10.01 to 20. From 51 upward, only the start moves: 51
                        ' becomes 50.01, and the maximum stays as it is.
                        If drExcesso("qtd_minima") < 51 Then
                            limiteInicial = drExcesso("qtd_minima") + 9.01
                            limiteFinal = drExcesso("qtd_maxima") + 10
                        Else
                            limiteInicial = drExcesso("qtd_minima") - 0.99
                            limiteFinal = drExcesso("qtd_maxima")
                        End If
                    Else
                        If CadSis.WkCodFirma = 113 Then
                            ' For firm 113, the excess rows are assigned fixed limits by their
                            ' position: 10–21, 22–63 and 64–9999. A fourth or later row sets
                            ' nothing new and keeps the previous limits.
                            If contExc = 1 Then
                                limiteInicial = 10
                                limiteFinal = 21
                            End If
                            If contExc = 2 Then
                                limiteInicial = 22
                                limiteFinal = 63
                            End If
                            If contExc = 3 Then
                                limiteInicial = 64
                                limiteFinal = 9999
                            End If
                            contExc += 1
                        Else
                            limiteInicial = drExcesso("qtd_minima")
                            limiteFinal = drExcesso("qtd_maxima")
                        End If
                    End If

                    'Alterar conforme orientação contida no e-mail (recebido dia 10.03.2014)
                    If CadSis.WkCodFirma = 13 Then
                        ' For firm 13, bands 2 to 5 get fixed limits. Any other band number keeps
                        ' the limits computed above from the row.
                        If faixa = 2 Then
                            limiteInicial = 10.01
                            limiteFinal = 20
                        End If

                        If faixa = 3 Then
                            limiteInicial = 20.01
                            limiteFinal = 30
                        End If

                        If faixa = 4 Then
                            limiteInicial = 30.01
                            limiteFinal = 50
                        End If

                        If faixa = 5 Then
                            limiteInicial = 50.01
                            limiteFinal = 999
                        End If
                    End If

                    lista.Add(MontarLinhaA(drExcesso, 1, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))
                    lista.Add(MontarLinhaA(drExcesso, 2, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))
                    lista.Add(MontarLinhaA(drExcesso, 3, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))

                    faixa += 1
                Next
            End If

            If CadSis.WkCodFirma = 16 Then
                ' Social excess numbering restarts at band 2 because the social minimum line, if
                ' present, is band 1. The limits come from consumo_minimo and consumo_maximo.
                faixa = 2
                If dtSocialExcesso.Rows.Count > 0 Then
                    For Each drSocialExcesso As DataRow In dtSocialExcesso.Rows
                        Application.DoEvents()
                        limiteInicial = drSocialExcesso.Item("consumo_minimo")
                        limiteFinal = drSocialExcesso.Item("consumo_maximo")
                        lista.Add(MontarLinhaASoc(drSocialExcesso, 6, faixa, limiteInicial, limiteFinal, tipoValor, tipoFuncao))
                        faixa += 1
                    Next
                End If
            End If

        Catch ex As Exception
            ' This catch shows the error but does not rethrow. The caller receives whatever lines
            ' were added before the failure, sorted, and gets no exception.
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha A")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
        End Try

        ' Sorting uses ArrayList's default string comparison. Because every line starts with "A",
        ' a two-digit padrao and then "001" plus a three-digit band, lines group by padrao and
        ' then by band: "A01001001…" comes before "A01001002…" and "A02001001…".
        lista.Sort()
        Return lista
    End Function

    ''' <summary>
    ''' Builds one A line from a tariff row. padrao selects the value columns, and the line is a
    ''' header followed by a water block, a sewage block and a third block whose limits and value
    ''' are zero.
    ''' </summary>
    Protected Function MontarLinhaA(ByVal dr As DataRow, ByVal padrao As Integer, ByVal faixa As Integer, ByVal limite_inicial As Decimal, ByVal limite_final As Decimal, ByVal tipo_valor As String, ByVal tipo_calculo As String)
        Dim linhaA As String = ""
        Dim valorAgua As Decimal
        Dim valorEsgoto As Decimal

        Dim tipoValor As String = tipo_valor
        ' Any padrao other than 1 or 2 reads the industrial columns.
        Select Case padrao
            Case 1
                valorAgua = dr.Item("valor_agua_resid")
                valorEsgoto = dr.Item("valor_esgoto_resid")
            Case 2
                valorAgua = dr.Item("valor_agua_comercial")
                valorEsgoto = dr.Item("valor_esgoto_comercial")
            Case Else
                valorAgua = dr.Item("valor_agua_industrial")
                valorEsgoto = dr.Item("valor_esgoto_industrial")
        End Select

        If CadSis.WkCodFirma <> 13 Then 'Alterar conforme orientação contida no e-mail (recebido dia 10.03.2014)
            ' Except for firm 13, values are multiplied by WKUfm when it is positive. A water
            ' value of 2.5 with WKUfm 3 becomes 7.5.
            If CadSis.WKUfm > 0 Then
                valorAgua = (valorAgua * CadSis.WKUfm)
                valorEsgoto = (valorEsgoto * CadSis.WKUfm)
            End If
        End If

        'Para a firma 22, o valor do esgoto é sobre 80% da agua
        If CadSis.WkCodFirma = 22 Then
            ' For firms 22 and 113, the sewage value becomes a percentage of water, 80 or 50. The
            ' new type reaches only the sewage block's type field; the water and third blocks
            ' still use tipo_valor.
            valorEsgoto = 80
            tipoValor = "% DA AGUA"
        End If

        If CadSis.WkCodFirma = 113 Then
            valorEsgoto = 50
            tipoValor = "% DA AGUA"
        End If

        ' The header has 9 characters: "A", a two-digit padrao, "001" and a three-digit band.
        ' Padrao 1 with band 4 gives "A01001004".
        linhaA += "A"
        linhaA += padrao.ToString.PadLeft(2, "0")
        linhaA += "001"
        linhaA += faixa.ToString.PadLeft(3, "0")
        ' With a culture that uses "." for thousands and "," for decimals, 1234.5 formats as
        ' "1.234,50". The next steps drop the group dot, pad the text to 15 and turn the comma
        ' into a point, giving "000000001234.50". N4 values such as 7.5 become "0000000007.5000".
        linhaA += String.Format("{0:N2}", limite_inicial).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N2}", limite_final).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N4}", valorAgua).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += tipo_valor.PadRight(10, " ").ToUpper
        linhaA += tipo_calculo.PadRight(10, " ")
        linhaA += String.Format("{0:N2}", limite_inicial).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N2}", limite_final).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N4}", valorEsgoto).Replace(".", "").PadLeft(15, "0").Replace(",", ".")

        ' For firm 16, tipoValor and tipo_valor are the same value, because only firms 22 and 113
        ' change tipoValor.
        If CadSis.WkCodFirma = 16 Then
            linhaA += tipo_valor.PadRight(10, " ").ToUpper
        Else
            linhaA += tipoValor.PadRight(10, " ").ToUpper
        End If

        linhaA += tipo_calculo.PadRight(10, " ").ToUpper
        ' The third block always carries three zero amounts, each exactly 15 characters, followed
        ' by the same type and calculation text.
        linhaA += "000000000000.00"
        linhaA += "000000000000.00"
        linhaA += "000000000000.00"
        linhaA += tipo_valor.PadRight(10, " ").ToUpper
        linhaA += tipo_calculo.PadRight(10, " ").ToUpper

        Return linhaA
    End Function

    ''' <summary>
    ''' Same layout as MontarLinhaA, but it reads the single valor_agua and valor_esgoto columns of
    ''' a social tariff row, so padrao only goes into the header.
    ''' </summary>
    Protected Function MontarLinhaASoc(ByVal dr As DataRow, ByVal padrao As Integer, ByVal faixa As Integer, ByVal limite_inicial As Decimal, ByVal limite_final As Decimal, ByVal tipo_valor As String, ByVal tipo_calculo As String)
        Dim linhaA As String = ""
        Dim valorAgua As Decimal
        Dim valorEsgoto As Decimal

        Dim tipoValor As String = tipo_valor

        valorAgua = dr.Item("valor_agua")
        valorEsgoto = dr.Item("valor_esgoto")

        ' Unlike MontarLinhaA, the WKUfm scaling here has no firm-13 exception, and no firm
        ' overrides the sewage value.
        If CadSis.WKUfm > 0 Then
            valorAgua = (valorAgua * CadSis.WKUfm)
            valorEsgoto = (valorEsgoto * CadSis.WKUfm)
        End If

        linhaA += "A"
        linhaA += padrao.ToString.PadLeft(2, "0")
        linhaA += "001"
        linhaA += faixa.ToString.PadLeft(3, "0")
        linhaA += String.Format("{0:N2}", limite_inicial).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N2}", limite_final).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N4}", valorAgua).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += tipo_valor.PadRight(10, " ").ToUpper
        linhaA += tipo_calculo.PadRight(10, " ")
        linhaA += String.Format("{0:N2}", limite_inicial).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N2}", limite_final).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        linhaA += String.Format("{0:N4}", valorEsgoto).Replace(".", "").PadLeft(15, "0").Replace(",", ".")
        ' tipoValor is never changed in this function, so both branches write the same type text.
        If CadSis.WkCodFirma = 16 Then
            linhaA += tipo_valor.PadRight(10, " ").ToUpper
        Else
            linhaA += tipoValor.PadRight(10, " ").ToUpper
        End If
        linhaA += tipo_calculo.PadRight(10, " ").ToUpper
        linhaA += "000000000000.00"
        linhaA += "000000000000.00"
        linhaA += "000000000000.00"
        linhaA += tipo_valor.PadRight(10, " ").ToUpper
        linhaA += tipo_calculo.PadRight(10, " ").ToUpper

        Return linhaA
    End Function

    ''' <summary>
    ''' Returns one B line as a string, not a list: "B01" followed by "GERAL" padded to 40, which
    ''' makes 43 characters.
    ''' </summary>
    Protected Function GerarStringB()
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha B")
        Threading.Thread.Sleep(100)
        Dim linhaB As String

        linhaB = ""
        linhaB += "B"
        linhaB += "01"
        linhaB += "GERAL".PadRight(40, " ")
        Return linhaB
    End Function

    ''' <summary>
    ''' Writes one C line per anomaly row from BuscarParametrosAnormalidades. Any failure shows the
    ''' error on the wait form for about 11 seconds and then rethrows it to the caller.
    ''' </summary>
    Protected Function GerarStringC()
        Application.DoEvents()
        SplashScreenManager.Default.SetWaitFormDescription("Montando linha C")
        Threading.Thread.Sleep(100)
        Dim lista As New ArrayList
        Dim linhaC As String = ""

        Try

            Dim dt As DataTable = objArquivoTexto.BuscarParametrosAnormalidades


            For Each dr As DataRow In dt.Rows
                linhaC = ""

                linhaC += "C"
                linhaC += "01"
                linhaC += dr.Item("codigo").ToString.PadLeft(4, "0")
                ' The description is padded to 40 and cut to its first 40 characters before
                ' RemoveAcentos and RemoveUnicode are applied. The result is then upper-cased.
                linhaC += RemoveUnicode(RemoveAcentos(Mid(dr.Item("descricao").ToString.PadRight(40, " "), 1, 40))).ToUpper
                If Not IsDBNull(dr.Item("media")) Then
                    ' Only a media value of exactly "S" writes "03". Null, "N" or any other text
                    ' writes "00".
                    If dr.Item("media") = "S" Then
                        linhaC += "03"
                    Else
                        linhaC += "00"
                    End If
                Else
                    linhaC += "00"
                End If
                ' After the media field come five zeros and a fixed run of flags. Every one of
                ' these is the same for every anomaly, and each three-character flag is padded
                ' with spaces.
                linhaC += "".PadLeft(5, "0")
                linhaC += "N"
                linhaC += "N"
                linhaC += "SN".PadRight(3, " ")
                linhaC += "CSL"
                linhaC += "N".PadRight(3, " ")
                linhaC += "N".PadRight(3, " ")
                linhaC += "N".PadRight(3, " ")
                linhaC += "S".PadRight(3, " ")
                ' Only zerar_leitura_ant equal to "Sim" writes "S  ". Null or any other value
                ' writes "N  ".
                If Not IsDBNull(dr.Item("zerar_leitura_ant")) Then
                    If dr.Item("zerar_leitura_ant").ToString() = "Sim" Then
                        linhaC += "S".PadRight(3, " ")
                    Else
                        linhaC += "N".PadRight(3, " ")
                    End If
                Else
                    linhaC += "N".PadRight(3, " ")
                End If

                lista.Add(linhaC)
            Next

        Catch ex As Exception
            Application.DoEvents()
            SplashScreenManager.Default.SetWaitFormDescription("Erro ao gerar a linha C")
            Threading.Thread.Sleep(1000)
            SplashScreenManager.Default.SetWaitFormDescription(ex.Message)
            Threading.Thread.Sleep(10000)
            Throw
        End Try

        Return lista
    End Function

End Class
