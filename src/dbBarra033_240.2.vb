''' <summary>
''' Builds the 44-digit barcode and the 54-character digit line for bank code 033 from branch,
''' cedente code, nosso número, amount and due date.
''' </summary>
Public Class dbBarra033_240

    'Função Geradora de Boletos
    Public Function GERARBOLETO(ByVal agencia As String, _
                                ByVal CodigoCedente As String, _
                                ByVal NossoNumero As String, _
                                ByVal valor As Decimal, _
                                ByVal vencimento As Date)

        ' Returns an ArrayList of barcode, digit line and the nosso número check digit, in that
        ' order. Branch must be at most 4 characters and NossoNumero at most 12, because the
        ' padding loops stop only at exactly that length.
        Dim wtiporegistro As String
        Dim BinDigVerificaNossoNumero As Integer
        Dim wnossonumero As String
        Dim sDados As New ArrayList

        'Nosso Número com 12 dígitos
        Do
            If Len(agencia) = 4 Then Exit Do
            agencia = "0" & agencia
        Loop

        ' This loop runs once: a cedente code that is not 7 characters only shows a message, and
        ' generation goes on with that length.
        Do
            If Len(CodigoCedente) = 7 Then Exit Do
            MsgBox("Erro no código do cedente!")
            Exit Do
        Loop

        Do
            If Len(NossoNumero) = 12 Then Exit Do
            NossoNumero = "0" & NossoNumero
        Loop

        ' With the digit appended, NossoNumero has 13 characters; Monta_CodBarras reads positions
        ' 1-7 and 8-13 of it.
        BinDigVerificaNossoNumero = DigNossoNumeroBanespa(NossoNumero)
        NossoNumero = NossoNumero & BinDigVerificaNossoNumero

        wnossonumero = NossoNumero
        wtiporegistro = 9 'tipo de cobrança

        ' agencia + CodigoCedente is 4 + 7 = 11 characters; only positions 5-11, the cedente code,
        ' reach the digit line. The Decimal amount becomes a String with two decimals and a comma,
        ' the separator of GeraValor's comma branch.
        sDados = Monta_CodBarras("033", _
                                "9", _
                                valor.ToString("0.00", Globalization.CultureInfo.InvariantCulture).Replace(".", ","), _
                                vencimento, _
                                NossoNumero, _
                                agencia + CodigoCedente, _
                                NossoNumero, _
                                CodigoCedente)

        ' The length checks only warn; sDados is returned either way.
        If Len(sDados(0)) <> 44 Then
            MsgBox("Problemas na Geração do Codigo de Barras!")
        End If

        If Len(sDados(1)) <> 54 Then
            MsgBox("Problemas na Geração da Linha Digitavel!")
        End If

        sDados.Add(BinDigVerificaNossoNumero)

        Return sDados

    End Function

    'Rotina Gera DV de Nosso Numero PRÓPRIA - SOMENTE - para Cedentes do BANESPA
    Public Function DigNossoNumeroBanespa(ByVal xCampo As String) As String

        ' Modulo 11 over exactly 12 digits. Weights run 2..9 from the right, then 2..5. A missing
        ' or non-digit character counts as 0 through Val.
        Dim VarFixoN As String
        Dim n1, n2, n3 As Integer
        Dim W_Somador As Integer
        Dim W_Resultado As Integer

        '' Rotina Modulo 11 com "Pesos" de multiplicação = 2,3,4,5, ..... até 9
        ''  Módulo 11
        VarFixoN = "543298765432"
        W_Somador = 0

        For n1 = 12 To 1 Step -1   '12 dígitos
            n2 = Val(Mid$(xCampo, n1, 1))   ' Valor nosso número 12 dígitos
            n3 = Val(Mid$(VarFixoN, n1, 1)) ' Fator multiplicação
            W_Somador = W_Somador + (n2 * n3) '  Soma dos produtos
        Next n1

        ' Remainder 0 or 1 gives 0, remainder 10 gives 1, otherwise 11 - remainder. For example,
        ' "000000000001" sums to 1*2 = 2, so the digit is 11 - 2 = 9.
        W_Resultado = W_Somador Mod 11  ' Resto de divisão (soma produtos / 11)
        If W_Resultado = 1 Or W_Resultado = 1 Or W_Resultado = 10 Or W_Resultado = 0 Then ' Tratamento dos "restos" 0, 1 e 10
            If W_Resultado = 10 Then
                W_Resultado = 1
            ElseIf W_Resultado = 1 Or W_Resultado = 0 Then
                W_Resultado = 0
            End If
        Else
            W_Resultado = W_Resultado - 11
            If W_Resultado < 0 Then W_Resultado = W_Resultado * -1
        End If

        Return W_Resultado ' dígito verificador

    End Function

    ' Rotina que formata Valor com 10 posições
    Public Function GeraValor(ByVal valor As String)

        ' Returns the amount as 10 digits with two implied decimals and the comma removed.
        Dim D As Integer
        Dim casas As Integer
        Dim wposvig As Integer

        D = 0
        If InStr(valor, ",") > 0 Then
            wposvig = 18 - Len(valor)
            ' "1234,5" pads to "00001234,5" and becomes "0000123450"; "1234,56" pads to
            ' "0001234,56" and becomes "0000123456".
            Do Until Len(valor) >= 10
                valor = "0" + valor
            Loop
            If Mid(valor, 8, 1) = "," Then
                valor = "0" + Mid(valor, 1, 7) + Mid(valor, 9, 2)
            End If
            If Mid(valor, 9, 1) = "," Then
                valor = Mid(valor, 1, 8) + Mid(valor, 10, 1) + "0"
            End If
            casas = Len(valor)
        Else
            ' Whole amounts get "00" cents: "150" becomes "0000015000".
            valor = valor + "00"
            Do Until Len(valor) >= 10
                valor = "0" + valor
            Loop
        End If
        Return valor
    End Function

    Private Function Monta_CodBarras(ByVal Banco As String, _
                                    ByVal Moeda As String, _
                                    ByVal valor As String, _
                                    ByVal Vencimento As String, _
                                    ByVal Livre As String, _
                                    ByVal agenciacedente As String, _
                                    ByVal nossonumero As String, _
                                    ByVal wcedente As String)
        Dim b_str As String
        Dim datai As Date
        Dim GeradorCodigoDeBarra As String
        Dim FatorVencimento As Integer
        Dim DigitoCodigoDeBarras As Integer
        Dim ValorBoleto As String
        Dim sDados As New ArrayList
        Dim codigob As Object

        'MONTAGEM DO CODIGO DE BARRAS
        b_str = ""

        datai = New Date(1997, 10, 7)

        ' Days from datai to the due date. Above 9999 it wraps back by 9000, so 10000 becomes 1000
        ' and the factor stays 4 digits.
        FatorVencimento = DateDiff("d", datai, CDate(Vencimento))

        If FatorVencimento > 9999 Then

            FatorVencimento = FatorVencimento - 9000

        End If

        ValorBoleto = GeraValor(valor)

        ' 3 bank + 1 currency + 4 factor + 10 value + 1 + 7 cedente + 13 nosso número + 4 = 43
        ' digits, which is the count calcula_DV_CodBarras reads.
        GeradorCodigoDeBarra = Banco _
             & Moeda _
             & FatorVencimento _
             & ValorBoleto _
             & "9" _
             & wcedente _
             & nossonumero _
             & "0102"

        DigitoCodigoDeBarras = calcula_DV_CodBarras(GeradorCodigoDeBarra)
        ' Inserts the check digit at position 5: 4 + 1 + 39 = 44 characters.
        codigob = Left$(GeradorCodigoDeBarra, 4) _
                    & DigitoCodigoDeBarras _
                    & Right$(GeradorCodigoDeBarra, 39)

        b_str = codigob

        '*****************************************************************************

        Dim c2, c3, c4 As Integer
        Dim d1 As Integer
        Dim d2 As String

        Dim pCedente As String

        pCedente = agenciacedente

        'Campo 2
        c2 = Dig1ASBACE_Banespa("03399" & Mid(agenciacedente, 5, 4))

        'Campo 3
        c3 = Dig2ASBACE_Banespa(Mid(agenciacedente, 9, 3) & Mid(nossonumero, 1, 7))

        'Campo 4
        c4 = Dig3ASBACE_Banespa(Mid(nossonumero, 8, 6) & "0102")

        'DV do Código de Barras
        d1 = DigitoCodigoDeBarras

        'Campo 5
        d2 = FatorVencimento & ValorBoleto

        'Primeira montagem (código de barras)
        Dim c1c As String

        c1c = ""

        ' The three fields are 10, 11 and 11 digits; with d1 (1) and d2 (14), c1c totals 47
        ' digits.
        c1c = "03399" & Mid(agenciacedente, 5, 4) & c2
        c1c = c1c & Mid(agenciacedente, 9, 3) & Mid(nossonumero, 1, 7) & c3

        c1c = c1c & Mid(nossonumero, 8, 6) & "0102" & c4
        c1c = c1c & d1
        c1c = c1c & d2

        sDados.Add(b_str)

        'Segunda montagem (Linha Digitável)
        c1c = Mid(c1c, 1, 5) & "." & Mid(c1c, 6, 5) & " " _
            & Mid(c1c, 11, 5) & "." & Mid(c1c, 16, 6) & " " _
            & Mid(c1c, 22, 5) & "." & Mid(c1c, 27, 6) & " " _
            & Mid(c1c, 33, 1) & " " _
            & Mid(c1c, 34, 14)

        sDados.Add(c1c)

        Return sDados

    End Function

    ''' <summary>
    ''' Reads digits right to left with weights 2..9, repeating. A non-digit character makes the
    ''' String-times-Integer product throw InvalidCastException.
    ''' </summary>
    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer

        'Calculo modulo 11 para gerar o DV do codigo de barras
        Dim I As Integer
        Dim waux As String
        Dim muldv As Integer
        Dim multv As Integer
        Dim resultv As Integer
        Dim resmuldv As Integer
        Dim resplasom As Integer

        muldv = 2
        I = 1

        Do
            waux = Mid$(Right$(SEQUENCIA, I), 1, 1)

            If muldv > 9 Then
                muldv = 2
                multv = 0
            End If

            multv = waux * muldv
            resultv = resultv + multv
            muldv = muldv + 1
            I = I + 1
        Loop While I <= 43

        resmuldv = resultv Mod 11
        resplasom = 11 - resmuldv

        ' 11 - remainder is never 0; results 10 and 11 become 1. For example, a sum of 100 gives
        ' 100 Mod 11 = 1, then 10, so the digit is 1.
        If resplasom = 10 Or resplasom = 11 Then
            calcula_DV_CodBarras = 1
        Else
            calcula_DV_CodBarras = resplasom
        End If
    End Function

    'Rotina para o cálculo do DV do Campo 2 da Linha Digitável
    Public Function Dig1ASBACE_Banespa(ByVal xCampo As String) As String

        ' Modulo 10 over 9 digits. Weights alternate with 2 on the rightmost digit. A product
        ' above 9 is reduced by 9, so 8*2 = 16 becomes 7.
        Dim W_Campo As String
        Dim n1, ValW_Campo, W_Peso As Integer
        Dim W_Somador, W_Soma As Integer
        Dim W_Resultado As Integer

        '                               1ª Etapa: MÓDULO 10 - N=9 
        '
        '                               1.(a) MUL10 >> multiplicar os dígitos pelos pesos 2 e 1
        '
        '                               1.(b)  MOD10 >> Somar os produtos individuais de cada dígito.
        '
        '                               1.(c)  >> Diferença para a próxima dezena; se o resto resultar em zero, 
        '                               adotar o DV = 0.

        Dim sDev As String

        W_Campo = "212121212"

        W_Somador = 0

        For n1 = 9 To 1 Step -1

            W_Soma = 0

            ValW_Campo = Val(Mid$(xCampo, n1, 1))   ' valor 

            W_Peso = Val(Mid$(W_Campo, n1, 1)) ' fator

            W_Soma = ValW_Campo * W_Peso

            '                       caso maior que 9 ("8*2 = 16"), devemos "operar" o resultado como abaixo:
            If W_Soma > 9 Then W_Soma = W_Soma - 9

            W_Somador = W_Somador + W_Soma

        Next n1

        '                   2ª Etapa

        '       a) A totalização é o "resto" do Somador do MUL10 dividido por 10.
        '       b) SUBTRAIR DA DEZENA IMEDIATAMENTE SUPERIOR (o resultado da letra "a")

        W_Resultado = W_Somador Mod 10

        ' The digit is 10 minus the remainder, or 0 when the remainder is 0. A sum of 23 gives 3,
        ' so the digit is 7.
        If W_Resultado > 0 Then
            sDev = (10 - W_Resultado)
        Else
            sDev = "0"
        End If

        Return sDev

    End Function

    'Rotina para o cálculo do DV do Campo 3 da Linha Digitável
    Public Function Dig2ASBACE_Banespa(ByVal xCampo As String) As String

        ' Same rule as Dig1ASBACE_Banespa over 10 digits, still with weight 2 on the rightmost
        ' digit.
        Dim W_Campo As String
        Dim n1, ValW_Campo, W_Peso As Integer
        Dim W_Somador, W_Soma As Integer
        Dim W_Resultado As Integer

        '                               1ª Etapa: MÓDULO 10 - N=10 
        '
        '                               1.(a) MUL10 >> multiplicar os dígitos pelos pesos 1 e 2
        '
        '                               1.(b)  MOD10 >> Somar os produtos individuais de cada dígito.
        '
        '                               1.(c)  >> Diferença para a próxima dezena; se o resto resultar em zero, 
        '                               adotar o DV = 0.
        Dim sDev As String

        W_Campo = "1212121212"

        W_Somador = 0

        For n1 = 10 To 1 Step -1

            W_Soma = 0

            ValW_Campo = Val(Mid$(xCampo, n1, 1))   ' valor 

            W_Peso = Val(Mid$(W_Campo, n1, 1)) ' fator

            W_Soma = ValW_Campo * W_Peso

            '                       caso maior que 9 ("8*2 = 16"), devemos "operar" o resultado como abaixo:
            If W_Soma > 9 Then W_Soma = W_Soma - 9

            W_Somador = W_Somador + W_Soma

        Next n1

        '                   2ª Etapa

        '       a) A totalização é o "resto" do Somador do MUL10 dividido por 10.
        '       b) SUBTRAIR DA DEZENA IMEDIATAMENTE SUPERIOR (o resultado da letra "a")

        W_Resultado = W_Somador Mod 10

        If W_Resultado > 0 Then
            sDev = (10 - W_Resultado)
        Else
            sDev = "0"
        End If

        Return sDev

    End Function

    'Rotina para o cálculo do DV do Campo 4 da Linha Digitável
    Public Function Dig3ASBACE_Banespa(ByVal xCampo As String) As String

        ' Same rule over 10 digits: 6 nosso número digits followed by "0102".
        Dim W_Campo As String
        Dim n1, ValW_Campo, W_Peso As Integer
        Dim W_Somador, W_Soma As Integer
        Dim W_Resultado As Integer

        '                               1ª Etapa: MÓDULO 10 - N=10 
        '
        '                               1.(a) MUL10 >> multiplicar os dígitos pelos pesos 1 e 2
        '
        '                               1.(b)  MOD10 >> Somar os produtos individuais de cada dígito.
        '
        '                               1.(c)  >> Diferença para a próxima dezena; se o resto resultar em zero, 
        '                               adotar o DV = 0.
        Dim sDev As String

        W_Campo = "1212121212"

        W_Somador = 0

        For n1 = 10 To 1 Step -1

            W_Soma = 0

            ValW_Campo = Val(Mid$(xCampo, n1, 1))   ' valor 

            W_Peso = Val(Mid$(W_Campo, n1, 1)) ' fator

            W_Soma = ValW_Campo * W_Peso

            '                       caso maior que 9 ("8*2 = 16"), devemos "operar" o resultado como abaixo:
            If W_Soma > 9 Then W_Soma = W_Soma - 9

            W_Somador = W_Somador + W_Soma

        Next n1

        '                   2ª Etapa

        '       a) A totalização é o "resto" do Somador do MUL10 dividido por 10.
        '       b) SUBTRAIR DA DEZENA IMEDIATAMENTE SUPERIOR (o resultado da letra "a")

        W_Resultado = W_Somador Mod 10

        If W_Resultado > 0 Then
            sDev = (10 - W_Resultado)
        Else
            sDev = "0"
        End If

        Return sDev

    End Function
End Class
