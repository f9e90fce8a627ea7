''' <summary>
''' Builds the 44-digit barcode and the 54-character typed line of a bank payment slip for bank code
''' 033. GERARBOLETO pads the branch and the "nosso número", appends the check digit from
''' DigNossoNumeroBanespa, and then calls Monta_CodBarras. Monta_CodBarras combines the due-date
''' factor, the amount from GeraValor and the payer fields, adds the barcode digit from
''' calcula_DV_CodBarras, and adds the three field digits from the Dig*ASBACE_Banespa functions. The
''' ArrayList returned holds the barcode, the typed line and the nosso número digit, in that order.
''' Length problems only raise a message box, and the values are still returned.
''' </summary>
Public Class dbBarra033_Santander
    Function GERARBOLETO(ByVal agencia As String, ByVal CodigoCedente As String, ByVal NossoNumero As String, ByVal valor As Decimal, ByVal vencimento As Date)
        Dim diavenc As Integer
        Dim DV As Integer
        Dim NossoNumCompleto As String = ""
        Dim Carteira As String = ""
        Dim Cod_bar As New ArrayList

        'Preenche Agência com zeros a esquerda para Completar 4 Dígitos
        Do While Len(agencia) <> 4
            agencia = "0" & agencia
        Loop

        'Código Cedente deve ter 8 Dígitos
        If Len(CodigoCedente) <> 8 Then
            MsgBox("Erro no código do cedente!")
        End If

        'Preenche Nosso Número com zeros ate completar 12 dígitos
        Do While Len(NossoNumero) <> 12
            NossoNumero = "0" & NossoNumero
        Loop

        'Retorna o Digito do Nosso Número
        DV = DigNossoNumeroBanespa(NossoNumero)

        'Número com DV
        NossoNumero = NossoNumero & DV

        'Retorna o Nosso Número
        NossoNumCompleto = NossoNumero
        Carteira = 9

        ' valor is turned into text with two decimals and a comma, the only decimal separator
        ' GeraValor recognises.
        Cod_bar = Monta_CodBarras("033", "9", valor.ToString("0.00", Globalization.CultureInfo.InvariantCulture).Replace(".", ","), vencimento, NossoNumero, agencia & CodigoCedente, NossoNumero, CodigoCedente)

        'Cod_bar(0) 'codbar
        'Cod_bar(1) 'Linha Digitável

        'se <> 44 --------------------------------------
        If Len(Cod_bar(0)) <> 44 Then
            MsgBox("Problemas na Geração do Codigo de Barras!")
        End If

        'se <> 54 --------------------------------------
        If Len(Cod_bar(1)) <> 54 Then
            MsgBox("Problemas na Geração da Linha Digitavel!")
        End If

        ' The check digit is appended as the third element, after the barcode at index 0 and the
        ' typed line at index 1.
        Cod_bar.Add(DV)
        Return Cod_bar

    End Function
    ''' <summary>
    ''' The weights 5,4,3,2,9,8,7,6,5,4,3,2 are applied position by position to the first 12
    ''' characters, with non-digits counting as 0 through Val, and the products are summed. The
    ''' remainder mod 11 then maps 10 to 1, 0 and 1 to 0, and any other r to 11 − r. Example: a
    ''' total of 50 leaves 6 and gives 5, and a total of 100 leaves 1 and gives 0.
    ''' </summary>
    Function DigNossoNumeroBanespa(ByVal xCampo As String) As String
        'Pegar somente os 12 caracteres, desprezando o 13o.
        Dim campo As String
        Dim resto, Digito As Integer
        Dim total As Integer
        Dim Cont As Integer
        Dim y, x As Integer
        Dim wbase As String
        Dim xResultado As String
        Dim iResto As Integer

        xResultado = 0
        iResto = 0
        wbase = "543298765432"
        total = 0
        Cont = 12
        While Cont >= 1
            'Multiplica os numeroa da base
            x = CInt(Val(Mid$(xCampo, Cont, 1)))
            y = CInt(Val(Mid$(wbase, Cont, 1)))

            total = total + (x * y)
            Cont = Cont - 1

        End While

        resto = total Mod 11
        If ((resto = 1) Or (resto = 1) Or (resto = 10) Or (resto = 0)) Then
            If (resto = 10) Then
                resto = 1
            Else
                If ((resto = 1) Or (resto = 0)) Then
                    resto = 0
                Else
                    'A Base não é a Modulo 11.
                End If
            End If
        Else
            Digito = 11 - resto
            resto = resto - 11
            ' For remainders 2 to 9, resto − 11 is negative, so flipping the sign yields 11 −
            ' resto.
            If (resto < 0) Then resto = resto * -1
        End If

        xResultado = CStr(resto)
        iResto = resto

        'Retorna Digito ou Resto
        DigNossoNumeroBanespa = CStr(resto)

    End Function
    ''' <summary>
    ''' Returns the amount as 10 digits with two implied decimals. "123,45" is padded to
    ''' "0000123,45" and, with its comma at position 8, becomes "0000012345". With one decimal,
    ''' "123,4" becomes "0000012340". Text without a comma gets "00" appended before it is padded.
    ''' </summary>
    Function GeraValor(ByVal valor As String)
        Dim Valor1 As Integer
        Dim aVal1 As Integer
        Dim Qtd As Integer
        Dim Resto As Integer = 0

        Valor1 = 0
        Resto = 0
        aVal1 = 0
        Valor1 = InStr(valor, ",")
        Qtd = 0
        If Valor1 > 0 Then
            Resto = 18 - Len(valor)
            Do While Len(valor) < 10
                valor = "0" & valor
            Loop
            ' The comma sits at position 8 only when the amount has two decimals and the padded
            ' text has exactly 10 characters, which means at most seven integer digits.
            If Mid(valor, 8, 1) = "," Then valor = "0" & Mid(valor, 1, 7) & Mid(valor, 9, 2)
            If Mid(valor, 9, 1) = "," Then valor = Mid(valor, 1, 8) & Mid(valor, 10, 1) & "0"
            Qtd = Len(valor)
        Else
            valor = valor & "00"
            Do While Len(valor) < 10
                valor = "0" & valor
            Loop
        End If
        GeraValor = valor
    End Function
    ''' <summary>
    ''' Vencimento arrives as text and is converted with CDate; every field is joined as a string,
    ''' so each input must already have its fixed width.
    ''' </summary>
    Private Function Monta_CodBarras(ByVal Banco As String, ByVal Moeda As String, ByVal valor As String, ByVal Vencimento As String, _
    ByVal Livre As String, ByVal agenciacedente As String, ByVal nossonumero As String, ByVal wcedente As String)

        'Gera Código de barras Segundo o Manual de cobrança do Banespa/Bacen
        'converte qualquer valor em numérico para uma
        'String no formato 0000000000 de tamanho 10 zerando as casas decimais

        Dim CodBanco, CodMoeda As String
        Dim CodVencimento As Integer
        Dim CodMoedaValor, CodLivreDV As String
        Dim DigitoVerificador As Integer
        Dim Codigo As Object
        Dim cod_bar As String = ""
        Dim linha_digita As String = ""
        Dim CodVencimentoData As Date
        Dim ArrayRetorno As New ArrayList

        'Coloca o fator de vencimento no formato 9999
        CodVencimentoData = New Date(1997, 10, 7)
        ' Factors above 9999 lose 9000, so 10000 becomes 1000.
        CodVencimento = DateDiff("d", CodVencimentoData, CDate(Vencimento))

        If CodVencimento > 9999 Then
            'codigo do fator de vencimento
            CodVencimento = CodVencimento - 9000
        End If

        'Coloca o valor do documento no formato 0000000000
        valor = GeraValor(valor)

        ' Banco (3), Moeda (1), the factor (4) and the amount (10) make 18 characters. The next
        ' line adds "9", seven cedente digits, the 13-character nosso número and "0102", which
        ' brings the total to 43.
        CodLivreDV = Banco & Moeda & CodVencimento & valor
        CodLivreDV = CodLivreDV & "9" & Mid(wcedente, 1, 7) & nossonumero & "0102"

        'Calcula o DV dos 43 digitos
        DigitoVerificador = calcula_DV_CodBarras(CodLivreDV)

        'Posicao 5 eh o Digito
        Codigo = (Left(CodLivreDV, 4)) & DigitoVerificador & Right(CodLivreDV, 39)
        cod_bar = Codigo

        agenciacedente = agenciacedente

        Dim dv1, dv2, dv3, cAux As Integer
        cAux = DigitoVerificador

        ' Each field digit covers its own slice of the data. The first covers the literal "03399"
        ' plus cedente digits 1–4, the second covers cedente digits 5–7 plus nosso número 1–7, and
        ' the third covers nosso número 8–13 plus "0102".
        dv1 = Dig1ASBACE_Banespa("03399" & Mid(agenciacedente, 5, 4))
        dv2 = Dig2ASBACE_Banespa(Mid(agenciacedente, 9, 3) & Mid(nossonumero, 1, 7))
        dv3 = Dig3ASBACE_Banespa(Mid(nossonumero, 8, 6) & "0102")

        Dim wValorOrig As String
        Dim Aux1, Aux11 As String
        ' This amount block is the due factor followed by the 10-digit amount, which is 14
        ' characters when the factor has four digits.
        wValorOrig = CodVencimento & valor
        Aux1 = ""

        Aux1 = "03399" & Mid(agenciacedente, 5, 4) & dv1
        Aux1 = Aux1 & Mid(agenciacedente, 9, 3) & Mid(nossonumero, 1, 7) & dv2

        Aux1 = Aux1 & Mid(nossonumero, 8, 6) & "0102" & dv3

        ' Aux1 now holds 10 + 11 + 11 + 1 + 14 = 47 digits.
        Aux1 = Aux1 & cAux & wValorOrig



        Aux11 = ""

        ' Grouping the digits as 5.5 5.6 5.6 1 14 adds seven separators to the 47 digits, giving
        ' the 54 characters checked by GERARBOLETO.
        Aux11 = Aux11 & Mid(Aux1, 1, 5)
        Aux11 = Aux11 & "." & Mid(Aux1, 6, 5)
        Aux11 = Aux11 & " " & Mid(Aux1, 11, 5)
        Aux11 = Aux11 & "." & Mid(Aux1, 16, 6)
        Aux11 = Aux11 & " " & Mid(Aux1, 22, 5)
        Aux11 = Aux11 & "." & Mid(Aux1, 27, 6)
        Aux11 = Aux11 & " " & Mid(Aux1, 33, 1)
        Aux11 = Aux11 & " " & Mid(Aux1, 34, 14)

        ArrayRetorno.Add(cod_bar)
        ArrayRetorno.Add(Aux11)

        Monta_CodBarras = ArrayRetorno

    End Function

    ''' <summary>
    ''' Reads the digits from the right with the weights 2 to 9 repeating, sums the products and
    ''' takes 11 minus the remainder mod 11; a result of 10, 11 or 0 becomes 1. Example: a remainder
    ''' of 3 gives 8, and a remainder of 0 or 1 gives 1.
    ''' </summary>
    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer
        '*****  Definição das variáveis auxiliares *********************************

        Dim i, PESO, RESULTADO_P, RESULTADO_N, SOMA As Integer
        Dim n As String
        Dim atu_peso As Integer
        Dim Resto10 As Integer
        Dim DigitoVerificado As Integer

        'DV para todo o código de barras
        'Ultimo Passo para Gerar CodigoBarras


        PESO = 2

        ' Only 43 characters are read; n is a one-character string that is converted implicitly
        ' when it is multiplied.
        For i = 1 To 43
            n = Mid(Right(SEQUENCIA, i), 1, 1)
            If PESO > 9 Then
                PESO = 2
                RESULTADO_N = 0
            End If
            RESULTADO_N = n * PESO
            SOMA = SOMA + RESULTADO_N
            PESO = PESO + 1
        Next i
        Resto10 = SOMA Mod 11
        DigitoVerificado = 11 - Resto10


        If ((DigitoVerificado = 10) Or (DigitoVerificado = 11) Or (DigitoVerificado = 0)) Then
            calcula_DV_CodBarras = 1
        Else
            calcula_DV_CodBarras = DigitoVerificado
        End If

    End Function
    ''' <summary>
    ''' Computes a mod-10 digit over the first nine characters, using the weights 2,1,2,1,… from the
    ''' left. Two-digit products are reduced by 9, so 7×2=14 counts as 5. The total mod 10 is
    ''' subtracted from 10, and a remainder of zero gives "0"; for example, a total of 23 gives 7.
    ''' </summary>
    Function Dig1ASBACE_Banespa(ByVal xCampo As String) As String
        'Fator multiplicador conforme fluxograma do manual de cobranca
        '   de cada banco / arquivo "exemplos.doc"
        Dim xResultado As String
        Dim wbase As String
        Dim Cont, Multiplicador, Produto As Integer
        Dim Total As Integer
        Dim Resto As Integer

        wbase = "212121212"
        Total = 0
        Cont = 9
        While Cont >= 1
            Produto = 0
            Multiplicador = CInt(Val(Mid$(xCampo, Cont, 1)))
            Produto = CInt(Val(Mid$(wbase, Cont, 1)))

            Produto = Multiplicador * Produto
            If Produto > 9 Then
                Produto = Produto - 9
            End If

            Total = Total + Produto
            Cont = Cont - 1
        End While

        Resto = Total Mod 10
        If Resto > 0 Then
            Resto = 10 - Resto
            xResultado = CStr(Resto)
        Else
            xResultado = "0"
        End If
        Dig1ASBACE_Banespa = xResultado
    End Function


    ''' <summary>
    ''' Uses the same mod-10 rule as Dig1ASBACE_Banespa, but over ten characters, with the weights
    ''' starting at 1 from the left.
    ''' </summary>
    Function Dig2ASBACE_Banespa(ByVal xCampo As String) As String
        'Fator multiplicador conforme fluxograma do manual de cobranca
        '   de cada banco / arquivo "exemplos.doc"
        Dim xResultado As String
        Dim wbase As String
        Dim Cont, Multiplicador, Produto As Integer
        Dim Total As Integer
        Dim Resto As Integer

        wbase = "1212121212"
        Total = 0
        Cont = 10
        While Cont >= 1
            Produto = 0
            Multiplicador = CInt(Val(Mid$(xCampo, Cont, 1)))
            Produto = CInt(Val(Mid$(wbase, Cont, 1)))

            Produto = Multiplicador * Produto
            If Produto > 9 Then
                Produto = Produto - 9
            End If

            Total = Total + Produto
            Cont = Cont - 1
        End While

        Resto = Total Mod 10
        If Resto > 0 Then
            Resto = 10 - Resto
            xResultado = CStr(Resto)
        Else
            xResultado = "0"
        End If
        Dig2ASBACE_Banespa = xResultado

    End Function
    ''' <summary>
    ''' Performs the same computation as Dig2ASBACE_Banespa; Monta_CodBarras uses it for the third
    ''' field of the typed line.
    ''' </summary>
    Function Dig3ASBACE_Banespa(ByVal xCampo As String) As String
        'Fator multiplicador conforme fluxograma do manual de cobranca
        '   de cada banco / arquivo "exemplos.doc"
        Dim xResultado As String
        Dim wbase As String
        Dim Cont, Multiplicador, Produto As Integer
        Dim Total As Integer
        Dim Resto As Integer

        wbase = "1212121212"
        Total = 0
        Cont = 10
        While Cont >= 1
            Produto = 0
            Multiplicador = CInt(Val(Mid$(xCampo, Cont, 1)))
            Produto = CInt(Val(Mid$(wbase, Cont, 1)))

            Produto = Multiplicador * Produto
            If Produto > 9 Then
                Produto = Produto - 9
            End If

            Total = Total + Produto
            Cont = Cont - 1
        End While

        Resto = Total Mod 10
        If Resto > 0 Then
            Resto = 10 - Resto
            xResultado = CStr(Resto)
        Else
            xResultado = "0"
        End If
        Dig3ASBACE_Banespa = xResultado

    End Function

End Class
