Imports System.Data.SqlClient
''' <summary>
''' Turns a due date, an amount, a cedente code and a nosso numero into a bank barcode and its typed
''' line. MontarBarra calls the check-digit routines below in a fixed order, because each digit is
''' computed over text that already holds the digits computed before it.
''' </summary>
Public Class dbBarraCaixaFederalRG

    Private DV11 As Integer

    ''' <summary>
    ''' The Mid slices assume a two-digit day at position 1 and a two-digit month at position 4 of
    ''' DataVencimento, and CDate must be able to read that text in the current culture. ValorTotal
    ''' is a decimal text with a comma, or a whole number. The result is an ArrayList: item 0 is the
    ''' barcode, item 1 the typed line and item 2 the nosso numero with its digit.
    ''' </summary>
    Public Function MontarBarra(CodAgencia As String, CodCedente As String, NossoNumero As String, ValorTotal As String, DataVencimento As String)
        Dim aa1 As String
        Dim DV_CODIGO_BARRAS As String
        Dim DV11 As Integer
        Dim DV_campolivre As Integer
        Dim menor_data As Date          'data base "07/10/1997" que é somada á 1000 para o calculo do fator de vencimento

        'MONTA REFÊRENCIA DAS PARCELAS
        aa1 = Mid(DataVencimento, 9, 2) + Mid(DataVencimento, 4, 2) + Mid(DataVencimento, 1, 2)

        'ROTINA PARA GERAR VALOR FINAL DO TITULO
        ValorTotal = GeraValor(ValorTotal)

        'ROTINA PARA CALCULAR O FATOR DE VENCIMENTO
        menor_data = New Date(1997, 10, 7)
        Dim dias As Integer = 0
        ' The due factor is the count of days from the base date, so a due date 1500 days after it
        ' gives 1500. CDate reads the due date's text in the current culture.
        dias = DateDiff("d", menor_data, CDate(DataVencimento))
        ' Past 9999 the factor no longer fits four digits, so 9000 is taken off: 10000 becomes
        ' 1000 and 10500 becomes 1500.
        If dias > 9999 Then
            dias -= 9000
        End If
        ' The factor replaces the date text and is concatenated as it is, so it supplies exactly
        ' four digits only while it lies between 1000 and 9999.
        DataVencimento = dias

        'ROTINA PARA CALCULAR O DIGITO VERIFICADOR DO NOSSO NUMERO
        NossoNumero = NossoNumero.PadLeft(15, "0"c)

        'verifica tamanho do nosso numero
        If Len(NossoNumero) <> 15 Then
            ' PadLeft never shortens a string, so this fires only for a nosso numero longer than
            ' 15 digits, and processing still continues after the message.
            MsgBox("Nosso Numero Inválido!")
        End If

        ' Both the nosso numero check digit and the campo livre are cut from this 17-digit string,
        ' which is 14 followed by the padded number.
        Dim nossonumero_cedente As String = "14" + NossoNumero   'concatena 14
        DV11 = CalculoNosso_DV11(nossonumero_cedente)
        ' CalculoNosso_DV11 returns 11 minus the remainder, so remainders 0 and 1 give 11 and 10,
        ' and both are folded to 0 here to keep a single digit.
        If DV11 > 9 Then DV11 = 0

        'ROTINA PARA FORMATAR CAMPO LIVRE

        Dim CampoLivre As String = CodCedente + Mid(nossonumero_cedente, 3, 3) + "1" + Mid(nossonumero_cedente, 6, 3) + "4" + Mid(nossonumero_cedente, 9, 9)
        ' The campo livre is CodCedente, then padded digits 1-3, a fixed 1, digits 4-6, a fixed 4
        ' and digits 7-15. With a seven-character CodCedente that makes the 24 positions
        ' calcula_DV_CampoLivre weighs, and this digit makes it 25.
        DV_campolivre = calcula_DV_CampoLivre(CampoLivre)
        CampoLivre += CStr(DV_campolivre)
        'ROTINA PARA GERAR CODIGO DE BARRAS

        Dim codigobarras As String = ""

        'codigo de barras sem o DV
        codigobarras = "104" + "9" + DataVencimento + ValorTotal + CampoLivre

        'calcula digito verificador
        DV_CODIGO_BARRAS = calcula_DV_CodBarras(codigobarras)
        ' The digit is computed over the 43 characters that lack it: bank code 104, currency 9,
        ' factor, the ten-digit value and the campo livre. The Integer converts to text without
        ' padding, so LTrim leaves it unchanged.
        DV_CODIGO_BARRAS = LTrim(DV_CODIGO_BARRAS)

        'codigo de barras COMPLETO CORRETO
        Dim codigobarraAA As String = ""
        ' The check digit sits at position 5, between 1049 and the factor, and linha reads it back
        ' from there.
        codigobarraAA = "104" + "9" + DV_CODIGO_BARRAS + DataVencimento + ValorTotal + CampoLivre

        'ROTINA PARA GERAR LINHA DIGITAVEL

        Dim linhaDigAA As String = ""
        ' linha cuts fixed positions out of the complete barcode, so it must receive it with the
        ' check digit already in place.
        linhaDigAA = linha(codigobarraAA)

        ' The returned nosso numero keeps the 14 prefix and shows the digit after a hyphen, for
        ' example 14000000000000123-7 for nosso numero 123 and digit 7.
        NossoNumero = nossonumero_cedente + "-" + CStr(DV11)  'nosso numero da arrecadação

        Dim arr As New ArrayList

        arr.Add(codigobarraAA)
        arr.Add(linhaDigAA)
        arr.Add(NossoNumero)
        Return arr


    End Function

    ''' <summary>
    ''' Produces the ten-digit amount field in cents with no separator. Values with three decimals,
    ''' or with more than seven integer digits, match neither comma position and keep their comma.
    ''' </summary>
    Public Function GeraValor(WXGERAVALOR As String)
        '*******************************************
        '* ROTINA PARA GERAR VALOR FINAL RITULO  *
        '*******************************************
        Dim FLAG, FATOR0 As Integer
        FLAG = 0
        FATOR0 = 0

        'REFATORADO PARA IDENTIFICAR PELA VIRGULA

        'VERIFICA VALOR COM OU SEM VIRGULA DECIMAL
        If InStr(WXGERAVALOR, ",") > 0 Then
            'valor com virgula 
            FATOR0 = 18 - Len(WXGERAVALOR)
            While Len(WXGERAVALOR) < 10
                WXGERAVALOR = "0" & WXGERAVALOR
            End While

            ' A comma at position 8 means two decimals. For example, 123,45 pads to 0000123,45;
            ' dropping the comma and adding a leading zero gives 0000012345.
            If Mid(WXGERAVALOR, 8, 1) = "," Then
                WXGERAVALOR = "0" & Mid(WXGERAVALOR, 1, 7) & Mid(WXGERAVALOR, 9, 2)
            End If
            ' A comma at position 9 means one decimal. For example, 123,4 pads to 00000123,4;
            ' dropping the comma and appending a zero gives 0000012340.
            If Mid(WXGERAVALOR, 9, 1) = "," Then
                WXGERAVALOR = Mid(WXGERAVALOR, 1, 8) & Mid(WXGERAVALOR, 10, 1) & "0"
            End If
            Dim len3 As Integer = Len(WXGERAVALOR)
        Else
            'valor sem virgula
            WXGERAVALOR = WXGERAVALOR + "00"
            ' A whole number gains two zero cents first, so 150 becomes 15000 and then 0000015000.
            While Len(WXGERAVALOR) < 10
                WXGERAVALOR = "0" & WXGERAVALOR
            End While
        End If
        'retorna valor formatado
        Return WXGERAVALOR
    End Function

    ''' <summary>
    ''' Modulo 11 over the digits from right to left, with weights 2 to 9 repeating. For a sum of 11
    ''' or more the result is 11 minus the remainder, from 1 to 11, and MontarBarra folds 10 and 11
    ''' to 0. Non-numeric input returns an empty string.
    ''' </summary>
    Public Function CalculoNosso_DV11(ByVal strNumero As String) As String
        '*******************************************
        '* ROTINA PARA GERAR DV PARA CEDENTE E NOSSO NUMERO *
        '*******************************************
        ' *** Calcula d°v: (Módulo 11)      ***
        ' *** Valores de multiplicação: Da direita p/ esquerda 2 a 9 e repete.             ***

        ' **Retorno: O número calculado.              ***
        ' *** Última revisão: 10/03/1998 ***
        Const auxLimpa As String = ""

        Dim Res As Integer
        Dim Num As Integer
        Dim DV As String
        '*** Garante que o argumento é realmente um número
        If Not IsNumeric(strNumero) Then
            CalculoNosso_DV11 = auxLimpa
            Exit Function
        End If
        '*** Calcula
        Dim iMult As Integer = 2 'Multiplicdor
        ' For example, for 345 the sum is 5x2 + 4x3 + 3x4 = 34, the remainder is 1 and the result
        ' is 10.
        For Asc As Integer = Len(strNumero) To 1 Step -1
            Num = Val(Mid(strNumero, Asc, 1)) * iMult
            Res += (Num)
            '*** Incrementa multiplicador
            If iMult = 9 Then
                iMult = 2
            Else
                iMult = iMult + 1
            End If
        Next
        '*** Acha módulo e DV
        If Res < 11 Then
            CalculoNosso_DV11 = CStr(11 - Res)
            MsgBox("erro na geracao do código, contate o suporte técnico!")

        Else
            Dim aa As Integer = Res Mod 11
            CalculoNosso_DV11 = CStr(11 - aa)
        End If
    End Function

    ''' <summary>
    ''' Check digit of the campo livre. It uses modulo 11 with weights 2 to 9 repeating, read from
    ''' the rightmost character over exactly 24 positions; the digit is 11 minus the remainder, with
    ''' 10 and 11 returned as 0.
    ''' </summary>
    Private Function calcula_DV_CampoLivre(SEQUENCIA As String) As Integer
        '   CALCULO DO NOSSO NUMERO 
        '   MÒDULO 11
        '   MULTIPLICADORES DE 2 a 9
        '   VERIFICAR LAYOUT CAIXA (11)

        Dim pos As String
        Dim peso As Integer = 2
        Dim i As Integer
        Dim valor As Integer
        Dim total As Integer
        Dim dv As Integer
        Dim resto As Integer


        'varre todas as posições da direita para a esquerda
        i = 1
        ' Right(SEQUENCIA, i) starts with the i-th character from the right, so the loop walks
        ' right to left. pos is converted implicitly to a number when multiplied, so a non-digit
        ' character raises a conversion error.
        Do While i <= 24

            'pegar um caracter de cada vez
            pos = Mid(Right(SEQUENCIA, i), 1, 1)

            'multiplicando item
            If peso > 9 Then
                peso = 2
                valor = 0
            End If
            valor = pos * peso

            'somando itens
            total += valor
            peso = peso + 1
            i = i + 1

        Loop

        If total < 11 Then
            ' The message is only shown; the digit is still computed and returned.
            MsgBox("ERRO, VERIFICAR CALCULO DO DIGITO VERIFICADOR CAMPO LIVRE LAYOUT CAIXA, PAGINA 11")
        End If

        ' zerando resto
        resto = total Mod 11
        dv = 11 - resto

        ' Remainders 0 and 1 give 11 and 10, and both are returned as 0. For example, a total of
        ' 100 has remainder 1 and yields 0, while a total of 105 has remainder 6 and yields 5.
        If dv > 9 Then
            'retornando valor
            Return 0
        Else
            'retornando valor

            Return dv
        End If

    End Function

    ''' <summary>
    ''' Same weighting as the campo livre digit, but over the 43 characters of the barcode without
    ''' its digit. Here the results 10 and 11 map to 1 instead of 0.
    ''' </summary>
    Private Function calcula_DV_CodBarras(SEQUENCIA As String) As Integer
        '   CALCULO DO NOSSO NUMERO
        '   MÒDULO 11
        '   MULTIPLICADORES DE 2 a 9
        '   VERIFICAR LAYOUT CAIXA (11)

        Dim pos As String
        Dim peso As Integer = 2
        Dim i As Integer
        Dim valor As Integer
        Dim total As Integer
        Dim dv As Integer
        Dim resto As Integer


        'varre todas as posições da direita para a esquerda
        i = 1
        ' The 43 positions are bank code 104, currency 9, the four-digit factor, the ten-digit
        ' value and the 25-character campo livre.
        Do While i <= 43

            'pegar um caracter de cada vez
            pos = Mid(Right(SEQUENCIA, i), 1, 1)

            'multiplicando item
            If peso > 9 Then
                peso = 2
                valor = 0
            End If
            valor = pos * peso

            'somando itens
            total += valor
            peso = peso + 1
            i = i + 1

        Loop

        ' zerando resto
        resto = total Mod 11
        If total < 11 Then
            MsgBox("ERRO DIGITO VERIFICADOR CODIGO DE BARRAS LAYOUT CAIXA FOLHA 11")
        End If

        dv = 11 - resto
        ' 11 minus a remainder of 0 to 10 gives 1 to 11, and 10 and 11 become 1. For example, a
        ' total of 122 has remainder 1, which gives 10 and so 1.
        If dv = 0 Or dv > 9 Then
            'retornando valor
            Return 1
        Else
            'retornando valor
            Return dv
        End If

    End Function


    ''' <summary>
    ''' Builds the typed line from the 44-character barcode. Field 1 is positions 1-4 plus 20-24,
    ''' field 2 is positions 25-34 and field 3 is positions 35-44; each gets a modulo 10 digit and
    ''' is shown as five characters, a dot and the rest. Field 4 is the barcode digit at position 5,
    ''' and field 5 is the factor and value at positions 6-19.
    ''' </summary>
    Public Function linha(strNumero As String) As String

        '*******************************************************
        '* ROTINA PARA GERAR LINHA DIGITAVEL - CODIGO DE BARRAS*
        '*******************************************************

        Dim auxLimpa As String
        Dim p1, p2, p3, p4, p5 As String
        Dim parte1, parte2, parte3, parte4, parte5 As String
        Dim dacp1, dacp2, dacp3 As String
        Dim dad As String

        '1ª PARTE
        p1 = Mid(strNumero, 1, 4)
        p2 = Mid(strNumero, 20, 5)
        dacp1 = Calculo_DV10(p1 & p2)
        ' Calculo_DV10 returns Str(dc), which carries a leading space for the sign, so without
        ' LTrim the field would contain a space before its digit.
        dacp1 = LTrim(dacp1)
        auxLimpa = p1 & p2 & dacp1
        p1 = Mid(auxLimpa, 1, 5)
        p2 = Mid(auxLimpa, 6)
        parte1 = p1 & "." & p2

        '2ª PARTE
        p1 = Mid(strNumero, 25, 5)
        p2 = Mid(strNumero, 30, 5)
        dacp2 = Calculo_DV10(p1 & p2)
        dacp2 = LTrim(dacp2)
        auxLimpa = p1 & p2 & dacp2
        p1 = Mid(auxLimpa, 1, 5)
        p2 = Mid(auxLimpa, 6)
        parte2 = p1 & "." & p2

        '3ª PARTE
        p1 = Mid(strNumero, 35, 5)
        p2 = Mid(strNumero, 40, 5)
        dacp3 = Calculo_DV10(p1 & p2)
        dacp3 = LTrim(dacp3)
        auxLimpa = p1 & p2 & dacp3
        p1 = Mid(auxLimpa, 1, 5)
        p2 = Mid(auxLimpa, 6)
        parte3 = p1 & "." & p2

        '4ª PARTE
        dad = Mid(strNumero, 5, 1)
        parte4 = dad

        '5ª PARTE
        p5 = Mid(strNumero, 6, 14)
        parte5 = p5

        linha = parte1 & " " & parte2 & " " & parte3 & " " & parte4 & " " & parte5
    End Function

    ''' <summary>
    ''' Modulo 10: digits from the right are weighted 2,1,2,1,..., and a product above 9 is replaced
    ''' by the sum of its two digits, so 7x2 = 14 becomes 5. The digit is the next multiple of ten
    ''' above the sum minus the sum, with 10 returned as 0.
    ''' </summary>
    Public Function Calculo_DV10(strNumero As String) As String
        '*******************************************
        '* ROTINA PARA GERAR DV PARA LINHA DIGITAVEL *
        '*******************************************
        '* CONFIRMADO O CALCULO ESTANDO CORRETO       22/11/2010
        ' *** Calcula dígito de controle (Módulo 10)      ***
        ' *** Num...: string de números                   ***
        ' *** Retorno: O número calculado.                ***
        ' *** Última revisão: 10/03/1998     ***
        '
        Dim auxLimpa As String = ""
        Dim Res As Integer
        Dim Num As Integer
        Dim DV As String
        '


        '*** Garante que o argumento é realmente um número
        If Not IsNumeric(strNumero) Then
            Calculo_DV10 = auxLimpa
            Exit Function
        End If

        'variavel de retorno
        Dim dc As Integer
        '*** Calcula
        Dim peso As Integer = 2 'Multiplicdor
        For Asc As Integer = Len(strNumero) To 1 Step -1
            Num = Val(Mid(strNumero, Asc, 1)) * peso
            If Num > 9 Then Num = Val(Left(CStr(Num), 1)) + Val(Right(CStr(Num), 1))
            Res += Num
            '*** Incrementa multiplicador
            peso = IIf(peso = 2, 1, 2)
        Next

        '*** Acha módulo e DV
        Dim Multiplo As Integer
        If Res < 10 Then
            Multiplo = 10
        Else
            ' Multiplo is ten times one more than the sum's leading digit. For a two-digit sum
            ' that is the next ten above it: a sum of 27 gives 30 and digit 3, and a sum of 30
            ' gives 40 and digit 10, returned as 0.
            Multiplo = 10 * (Val(Left(CStr(Res), 1)) + 1)
        End If
        dc = Multiplo - Res
        'retorna valor dc
        Select Case dc
            Case 0
                Calculo_DV10 = "0"
            Case 10
                Calculo_DV10 = "0"
            Case Else
                Calculo_DV10 = Str(dc)
        End Select
    End Function
End Class
