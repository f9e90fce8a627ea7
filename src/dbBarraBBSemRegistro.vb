''' <summary>
''' Builds a bank-slip barcode string and its typed line from a number, an amount, a due-date
''' string, a convênio code and a carteira code. GerarBoleto first turns the amount into ten digits
''' with GeraValor and the due date into a day count. It joins these with fixed literals and inserts
''' the calcula_DV_CodBarras digit as the fifth character. It then hands the result to linha, which
''' builds three Calculo_DV10-checked groups. Each successful call overwrites the two private fields
''' and returns them in an ArrayList, barcode first.
''' </summary>
Public Class dbBarraBBSemRegistro

    Private BarraCompensacao As String = ""
    Private LinhaDigitavel As String = ""

    ''' <summary>
    ''' There is no As clause, so this returns Object: an ArrayList on success, "Erro Nosso Número"
    ''' when the number is too long, or "Erro" for any exception. Callers must check the type before
    ''' using the result.
    ''' </summary>
    Public Function GerarBoleto(ByVal nossonumero As Double, ByVal valor_total As Decimal, ByVal vencimento As String,
                          ByVal convenio As String, ByVal carteira As String)

        Dim strCampoLivre As String = ""
        Dim strDV_CodBarras As String = ""

        Dim numero_convenio As String
        Dim valor As String
        Dim alist As New ArrayList
        Try

            ' The Decimal becomes a string with two decimals and a comma separator, whatever the
            ' current culture; GeraValor only strips the decimals when the separator is a comma.
            valor = GeraValor(valor_total.ToString("0.00", Globalization.CultureInfo.InvariantCulture).Replace(".", ","))


            Dim baseData As Date = New Date(1997, 10, 7)
            Dim diferencaDatas As Integer
            ' CDate parses vencimento in the current culture, and DateDiff counts whole days from
            ' the base date. Unparsable text throws into the Catch, giving "Erro".
            diferencaDatas = DateDiff("d", baseData, CDate(vencimento))
            ' A count of 10000 becomes 1000, so it stays four digits; the count is concatenated
            ' without padding.
            If diferencaDatas > 9999 Then
                diferencaDatas = diferencaDatas - 9000
            End If

            ' The Double becomes text implicitly and is zero-padded, so 12345 gives "0000012345".
            ' PadLeft never truncates, so the length test below fails only for longer text.
            numero_convenio = nossonumero
            numero_convenio = numero_convenio.PadLeft(10, "0")

            If Len(numero_convenio) <> 10 Then
                Return "Erro Nosso Número"
            End If

            ' The sequence without its check digit, which calcula_DV_CodBarras reads as 43
            ' characters from the right. A non-digit character makes its multiplication throw,
            ' which ends in "Erro".
            strCampoLivre = "0019" & diferencaDatas & valor & "000000" & convenio & numero_convenio & carteira
            strDV_CodBarras = calcula_DV_CodBarras(strCampoLivre)
            strDV_CodBarras = LTrim(strDV_CodBarras)


            'Monta a barra do cód. de Barras..
            BarraCompensacao = "0019" & strDV_CodBarras & diferencaDatas & valor & "000000" & convenio & numero_convenio & carteira

            LinhaDigitavel = linha(BarraCompensacao)

            alist.Add(BarraCompensacao)
            alist.Add(LinhaDigitavel)

            GerarBoleto = alist

        Catch ex As Exception
            Return "Erro"
        End Try


    End Function
    ''' <summary>
    ''' Takes positions 1-4 with 20-24, then 25-34, then 35-44, adds a Calculo_DV10 digit to each
    ''' group and puts a dot after the fifth character. The check digit at position 5 and positions
    ''' 6-19 follow, space-separated. For example, "001912345" with digit 7 becomes "00191.23457".
    ''' </summary>
    Function linha(ByVal strNumero As String) As String

        Dim strCampo_1 As String = Mid(strNumero, 1, 4)
        Dim strCampo_2 As String = Mid(strNumero, 20, 5)

        Dim DV_1 As String = Calculo_DV10(strCampo_1 & strCampo_2)
        DV_1 = LTrim(DV_1)
        Dim campo1 As String = strCampo_1 & strCampo_2 & DV_1
        Dim teste1 As String = Mid$(campo1, 1, 5)
        Dim teste2 As String = Mid$(campo1, 6)
        Dim strCampoDig_1 As String = teste1 & "." & teste2

        strCampo_1 = Mid(strNumero, 25, 5)
        strCampo_2 = Mid(strNumero, 30, 5)

        DV_1 = Calculo_DV10(strCampo_1 & strCampo_2)
        DV_1 = LTrim(DV_1)
        campo1 = strCampo_1 & strCampo_2 & DV_1
        teste1 = Mid$(campo1, 1, 5)
        teste2 = Mid$(campo1, 6) 'Linha digitável Formato : AAAA.AAAAA BBBBB.BBBBBB
        Dim strCampoDig_2 As String = teste1 & "." & teste2

        strCampo_1 = Mid(strNumero, 35, 5)
        strCampo_2 = Mid(strNumero, 40, 5)

        DV_1 = Calculo_DV10(strCampo_1 & strCampo_2)
        DV_1 = LTrim(DV_1)
        campo1 = strCampo_1 & strCampo_2 & DV_1
        teste1 = Mid$(campo1, 1, 5)
        teste2 = Mid$(campo1, 6) 'Linha digitável Formato : AAAA.AAAAA BBBBB.BBBBBB
        Dim strCampoDig_3 As String = teste1 & "." & teste2

        strCampo_1 = Mid(strNumero, 5, 1)
        strCampo_2 = Mid(strNumero, 6, 14)

        Dim strDig4Campo As String = strCampo_1
        Dim strFatorVenc_ValorDoc As String = strCampo_2

        linha = strCampoDig_1 & " " & strCampoDig_2 & " " & strCampoDig_3 & " " & strDig4Campo & " " & strFatorVenc_ValorDoc

    End Function

    ''' <summary>
    ''' Digits are weighted 2, 1, 2, … from the right, and two-digit products are folded (7 x 2 = 14
    ''' gives 5). The next multiple of ten comes from the sum's first digit, so 37 gives 40 and
    ''' digit 3, while a gap of 10 (sum 40) gives "0". Non-numeric input returns an empty string.
    ''' </summary>
    Function Calculo_DV10(ByVal strNumero As String) As String

        Dim intTamanho As Integer
        Dim intMultiplicador As Integer
        Dim I As Integer
        Dim intResultado As Integer
        Dim tmp As Integer
        Dim intProduto As Integer
        Dim intProximoMult10 As Integer

        If Not IsNumeric(strNumero) Then

            Calculo_DV10 = ""
            Exit Function
        End If

        intMultiplicador = 2
        intProduto = 0

        intTamanho = Len(strNumero)

        For I = intTamanho To 1 Step -1 'Leitura de dados da direita para esquerda

            intResultado = Val(Mid(strNumero, I, 1)) * intMultiplicador 'Multipicacao

            If intResultado > 9 Then 'Se resultado > 10 soma alorismo

                intResultado = Val(Left(intResultado, 1)) + Val(Right(intResultado, 1))

            End If

            intProduto = intProduto + intResultado 'Somatório dos produtos

            intMultiplicador = IIf(intMultiplicador = 2, 1, 2) 'Alterna multiplicação

        Next

        If intProduto < 10 Then
            intProximoMult10 = 10
        Else
            intProximoMult10 = 10 * (Val(Left(intProduto, 1)) + 1)
        End If

        tmp = intProximoMult10 - intProduto

        Select Case tmp

            Case 0

                Calculo_DV10 = "0"

            Case 10

                Calculo_DV10 = "0"

            Case Else

                ' Str puts a space before positive numbers, which is why callers apply LTrim.
                Calculo_DV10 = Str(tmp)

        End Select

    End Function

    ''' <summary>
    ''' Weights run 2 to 9 from the right and restart at 2. A sum of 95 leaves 7, giving 4.
    ''' Remainders 0 and 1 give 11 and 10, both returned as 1, so the digit is always 1 to 9.
    ''' </summary>
    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer

        Dim mult As Integer
        Dim produto As Integer
        Dim soma As Integer
        Dim i As Integer
        Dim mod11 As Integer
        Dim resto As Integer

        'Zerando variaveis
        mult = 2
        produto = 1
        soma = 0
        i = 1

        Do While i <= 43
            Dim texto As String = Mid(Microsoft.VisualBasic.Right(SEQUENCIA, i), 1, 1)

            If mult > 9 Then
                mult = 2
                produto = 0
            End If

            produto = texto * mult

            soma = soma + produto

            mult = mult + 1

            i = i + 1
        Loop


        mod11 = soma Mod 11

        resto = 11 - mod11


        If resto = 10 Or resto = 11 Then
            Return 1
        Else
            Return resto
        End If

    End Function


    ''' <summary>
    ''' Returns ten digits with two implied decimals. With a comma the value is padded to ten
    ''' characters: "0000012,34" becomes "0000001234" and "00000012,5" becomes "0000001250". Without
    ''' a comma "00" is appended, so "15" becomes "0000001500".
    ''' </summary>
    Function GeraValor(ByVal valor As String)
        Dim tamanho As Integer = 0
        Dim dif As Integer = 0
        Dim carac As Integer = 0


        If InStr(valor, ",") > 0 Then
            dif = 18 - Len(valor)
            Do While Len(valor) < 10
                valor = "0" & valor
            Loop
            If Mid(valor, 8, 1) = "," Then
                valor = "0" & Mid(valor, 1, 7) & Mid(valor, 9, 2)
            End If
            ' The first rewrite removes the comma, so at most one of the two rewrites applies.
            If Mid(valor, 9, 1) = "," Then
                valor = Mid(valor, 1, 8) & Mid(valor, 10, 1) & "0"
            End If
            tamanho = Len(valor)

        Else
            valor = valor & "00"
            Do While Len(valor) < 10
                valor = "0" & valor
            Loop
        End If
        Return valor

    End Function

End Class
