''' <summary>
''' Builds the bar code, the digitable line and the nosso número check digit for a bank 033 boleto
''' from an amount, a due date, an agency, a code and a number. GerarBoleto assembles the free field
''' and gets its two check digits. Monta_CodBarras then adds bank, currency, due factor and value,
''' computes the general check digit, and formats the digitable line through Linha_Digitavel and its
''' three field-digit functions. The Dv1 field is shared state: Dig2ASBACE_Banespa may increment it,
''' so it must be set by Dig1ASBACE_Banespa before the retry loop in GerarBoleto.
''' </summary>
Public Class dbBarra033SemRegistro

    ''' <summary>
    ''' First free-field check digit. Dig2ASBACE_Banespa advances it in place whenever the second
    ''' digit's remainder is 1, so its final value is known only after the retry loop ends.
    ''' </summary>
    Dim Dv1 As String = ""
    ''' <summary>
    ''' Second free-field check digit; it stays empty while Dig2ASBACE_Banespa asks for a retry.
    ''' </summary>
    Dim Dv2 As String = ""

    ''' <summary>
    ''' Returns an ArrayList of bar code, digitable line and nosso número digit. vencimento must
    ''' parse with CDate, and nossonumero is expected to fit in seven digits.
    ''' </summary>
    Public Function GerarBoleto(ByVal nossonumero As Double, ByVal valor_total As Decimal, ByVal vencimento As String, ByVal agencia As String, ByVal convenio As String, ByVal carteira As String)

        Dim nossonumero2 As String = ""
        Dim nossonumerotmp As String = ""
        Dim guardanossonumero As String = ""
        Dim dvnossonumero As String = ""
        Dim DadosBoletoBarras As New ArrayList
        Dim campolivre As String = ""
        Dim campobarra As String = ""
        Dim dv_campolivre As Integer
        Dim campolivre2 As String = ""

        ' The padding serves only the length check below; the free field is trimmed when it is
        ' assembled, so agency and code keep their own length.
        campolivre = agencia & convenio
        campolivre = campolivre.PadRight(14, " ")

        ' PadRight never shortens, so this fires only when agency plus code already exceeds 14
        ' characters, and execution continues after the message.
        If Len(campolivre) > 14 Then MsgBox("Código do Cedente com Problemas!")

        '-------- Inicio Dados para Codigo Barra e Linha Digitável
        ' --------- Nosso Numero
        nossonumero2 = nossonumero
        ' PadLeft never truncates, so a longer number shifts every later position of the free
        ' field.
        nossonumero2 = nossonumero2.PadLeft(7, "0") 'Ajusta o campo nosso numero com zeros à esquerda

        ' Only the first ten characters reach the digit routine; with a three-digit agency these
        ' are the agency and the seven-digit number.
        dvnossonumero = DigNossoNumeroBanespa(agencia & nossonumero2)
        Dim vlr As Integer = 9

        ' ---------- Fim Nosso Numero ---------'

        ' -----------Valor Documento

        Dim valor_boleto As String = ""
        ' The invariant culture guarantees a dot, which is swapped for the comma GeraValor looks
        ' for: 150 becomes "150,00".
        valor_boleto = valor_total.ToString("0.00", Globalization.CultureInfo.InvariantCulture).Replace(".", ",")

        ' -----------Fim Valor Documento

        'FIM DADOS CONTIDOS COD. BARRA E LINHA DIGITAVEL

        'Calcula o Codigo de Barra
        campolivre = Trim(campolivre) & nossonumero2 & "00033"

        ' The free field is trimmed agency and code, then the seven-digit number, then "00033".
        ' Twenty-three characters here give the 25 the bar code needs once both digits are
        ' appended.
        Dv1 = ""
        Dv1 = Dig1ASBACE_Banespa(campolivre)

        Dv2 = ""
' With a 23-character field, Dv1 sits at position 24 with weight 2. Raising it by one adds 2 to
' the sum, and 9 wrapping to 0 subtracts 18. A remainder of 1 therefore becomes 3 or 5, so one
' retry always yields a digit.
LabelIniDV2:
        Dv2 = Dig2ASBACE_Banespa(campolivre, Dv1)
        If Dv2 = "" Then GoTo LabelIniDV2
        campolivre = campolivre & Dv1 & Dv2

        Dim dv_campobarras As String = ""
        ' valor_boleto has two decimals and a comma, the only separator GeraValor treats;
        ' vencimento is converted with the current culture.
        DadosBoletoBarras = Monta_CodBarras("033", "9", valor_boleto, CDate(vencimento), campolivre, agencia & convenio)
        ' The nosso número digit becomes the third element, after bar code and digitable line.
        DadosBoletoBarras.Add(dvnossonumero)

        Return DadosBoletoBarras

    End Function

    ''' <summary>
    ''' Builds bank, currency, factor, value and free field into one sequence, then inserts the
    ''' general digit at position 5. Right(Sequencia, 39) assumes 43 characters; any other length
    ''' loses or repeats characters.
    ''' </summary>
    Private Function Monta_CodBarras(ByVal Banco As String, ByVal Moeda As String, ByVal valor As String, ByVal Vencimento As Date, ByVal Livre As String, ByVal NumeroConvenio As String)

        Dim Sequencia As String
        Dim SeqCodBarra As ArrayList = New ArrayList   'Recebe Codigo de Barra e Linha Digitavel
        Dim DataA, DataV As Date		'Data Ancora (A) e Data Vencimento (V)
        Dim Fator As Integer
        Dim DgCodBarra As Integer		'Digitio Verificador do Codigo de Barras
        ' The due-date factor counts days from this anchor date, built independently of the
        ' current culture.
        DataA = New Date(1997, 10, 7)		'Data ancora para o calculo do Fator de vencimento
        ' Days from the anchor to the due date; a due date 1000 days later gives factor 1000.
        Fator = DateDiff("d", DataA, Vencimento)

        ' Keeps the factor at four digits past 9999: 10000 becomes 1000 and 10500 becomes 1500.
        If Fator > 9999 Then Fator = Fator - 9000

        valor = GeraValor(valor)

        ' The factor is concatenated unpadded, so the layout relies on it having four digits and
        ' on GeraValor returning ten.
        Sequencia = Banco & Moeda & Fator & valor & Livre

        ' The digit is computed over the 43 characters before insertion and then lands between the
        ' currency digit and the factor.
        DgCodBarra = calcula_DV_CodBarras(Sequencia)

        '** Insere o digito de verificação no CodeBar **
        Monta_CodBarras = Left((Sequencia), 4) & DgCodBarra & Right((Sequencia), 39)

        Dim CodigoBarra As String = CStr(Monta_CodBarras)

        ' CDec drops the value's leading zeros ("0000015000" becomes 15000), and Linha_Digitavel
        ' restores them. Only the first four characters of the first argument are read, so the
        ' code text does not affect the line.
        Dim LinhaDigitavel As String = Linha_Digitavel("0339" & NumeroConvenio & Livre, CStr(DgCodBarra), CDec(valor), Livre, Fator)
        Dim guarda_LD As String = LinhaDigitavel

        SeqCodBarra.Add(CodigoBarra)
        SeqCodBarra.Add(LinhaDigitavel)

        Monta_CodBarras = SeqCodBarra

    End Function

    ''' <summary>
    ''' The free field arrives as nossonumero and is split into three blocks: "0339" plus characters
    ''' 1–5, characters 6–15 and characters 16–25. Each block gets its own mod-10 digit, followed by
    ''' the bar-code digit and a factor-plus-value block.
    ''' </summary>
    Public Function Linha_Digitavel(ByVal SEQUENCIA As String, ByVal DV_CodBarras As String, ByVal valor As String, ByVal nossonumero As String, ByVal fator As String) As String

        Dim CAMPO1 As String = Mid(SEQUENCIA, 1, 4) & Mid(nossonumero, 1, 5)
        Dim CAMPO2 As String = Mid(nossonumero, 6, 10)
        Dim CAMPO3 As String = Mid(nossonumero, 16, 10)

        Dim CAMPO1_DV As Integer = Val(Dig1LD(CAMPO1))
        Dim CAMPO2_DV As Integer = Val(Dig2LD(CAMPO2))
        Dim CAMPO3_DV As Integer = Val(Dig3LD(CAMPO3))

        ' Nine characters plus the digit split 5.5; the other fields have eleven and split 5.6.
        ' "033912345" with digit 7 becomes "03391.23457".
        CAMPO1 = Left(CAMPO1 & CAMPO1_DV, 5) & "." & Right(CAMPO1 & CAMPO1_DV, 5)
        CAMPO2 = Left(CAMPO2 & CAMPO2_DV, 5) & "." & Right(CAMPO2 & CAMPO2_DV, 6)
        CAMPO3 = Left(CAMPO3 & CAMPO3_DV, 5) & "." & Right(CAMPO3 & CAMPO3_DV, 6)

        ' Zeros go between factor and value until the block is 14 wide: factor 1000 and value
        ' 15000 give "10000000015000".
        Dim VALORDOC As String = fator & valor
        Dim COMPLETO As String = ""
        Do While Len(VALORDOC) < 14
            COMPLETO = COMPLETO & "0"
            VALORDOC = fator & COMPLETO & valor
        Loop

        Linha_Digitavel = CAMPO1 & " " & CAMPO2 & " " & CAMPO3 & " " & DV_CodBarras & " " & VALORDOC

    End Function

    ''' <summary>
    ''' Weights 2,1,2,… are matched to positions from the left, and products above 9 lose 9 to keep
    ''' their digit sum. Characters are converted implicitly, so the field is expected to hold
    ''' digits only.
    ''' </summary>
    Public Function Dig1LD(ByVal Chave As String) As String

        Dim I As Integer
        Dim Peso As String
        Dim X, Soma, Dig As Double
        Dim Resto As Integer

        Dim Modulo As String

        Modulo = Chave
        Peso = "212121212"

        For I = Len(Modulo) To 1 Step -1
            X = Mid(Modulo, I, 1) * Mid(Peso, I, 1)

            If X > 9 Then
                Soma = Soma + (X - 9)
            Else
                Soma = Soma + X
            End If

        Next I

        ' Multiplying by 9 and taking mod 10 equals (10 − sum mod 10) mod 10. A sum of 23 gives
        ' 207, so the digit is 7.
        Soma = Soma * 9

        Resto = Soma Mod 10
        Dig1LD = Resto

    End Function

    ''' <summary>
    ''' Same rule as Dig1LD for the ten-character second field, with weights starting at 1; Dig3LD
    ''' repeats it for the third field.
    ''' </summary>
    Public Function Dig2LD(ByVal Chave As String) As String

        Dim I As Integer
        Dim Peso As String
        Dim X, Soma, Dig As Double
        Dim Resto As Integer
        Dim UltimoDigito As String

        Dim Modulo As String

        Modulo = Chave
        Peso = "1212121212"

        For I = Len(Modulo) To 1 Step -1
            X = Mid(Modulo, I, 1) * Mid(Peso, I, 1)

            If X > 9 Then
                Soma = Soma + (X - 9)
            Else
                Soma = Soma + X
            End If

        Next I

        Soma = Soma * 9

        Resto = Soma Mod 10
        Dig2LD = Resto

    End Function

    Public Function Dig3LD(ByVal Chave As String) As String

        Dim I As Integer
        Dim Peso As String
        Dim X, Soma, Dig As Double
        Dim Resto As Integer
        Dim UltimoDigito As String

        Dim Modulo As String

        Modulo = Chave
        Peso = "1212121212"

        For I = Len(Modulo) To 1 Step -1
            X = Mid(Modulo, I, 1) * Mid(Peso, I, 1)

            If X > 9 Then
                Soma = Soma + (X - 9)
            Else
                Soma = Soma + X
            End If

        Next I

        Soma = Soma * 9

        Resto = Soma Mod 10
        Dig3LD = Resto

    End Function

    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer

        Dim Indice As Integer
        Dim Multiplicador As Integer
        Dim Total As Integer
        Dim Resto As Integer
        Dim DV As Integer

        Dim Modulo As String

        Multiplicador = 2
        For Indice = 1 To 43
            ' Right then the first character reads the sequence from its last character backward,
            ' with weights cycling 2 through 9.
            Modulo = Mid(Right(SEQUENCIA, Indice), 1, 1)
            If Multiplicador > 9 Then
                Multiplicador = 2
                Resto = 0
            End If
            Resto = Modulo * Multiplicador
            Total = Total + Resto
            Multiplicador = Multiplicador + 1
        Next

        Resto = Total Mod 11
        DV = 11 - Resto

        ' Remainders 0 and 1 give 11 and 10, both mapped to 1; remainder 3 gives 8.
        If DV = 10 Or DV = 11 Then
            calcula_DV_CodBarras = 1
        Else
            calcula_DV_CodBarras = DV
        End If

    End Function

    ''' <summary>
    ''' Returns ten digits with two implied decimals. With a comma, "150,00" pads to "0000150,00"
    ''' and becomes "0000015000"; "12,5" becomes "0000001250". Without a comma, "150" becomes
    ''' "0000015000". Longer strings are not shortened.
    ''' </summary>
    Public Function GeraValor(ByVal valor As String)

        Dim nLenTitulo As Integer = 0
        Dim nLenChave As Integer = 0
        Dim Xis As Integer = 0
        Dim nDifChave As Integer = 0

        Xis = 0

        If InStr(valor, ",", CompareMethod.Binary) > 0 Then

            nDifChave = 18 - Len(valor)

            While Len(valor) < 10
                valor = "0" & valor
            End While

            If Mid(valor, 8, 1) = "," Then
                valor = "0" & Mid(valor, 1, 7) & Mid(valor, 9, 2)
            End If
            If Mid(valor, 9, 1) = "," Then
                valor = Mid(valor, 1, 8) & Mid(valor, 10, 1) & "0"
            End If

            nLenChave = Len(valor)

        Else

            valor = valor & "00"
            Do While Len(valor) < 10
                valor = "0" & valor
            Loop

        End If

        GeraValor = valor

    End Function

    ''' <summary>
    ''' Covers positions 1–23 with weights 2,1,2,… from the left, and products above 9 lose 9. Val
    ''' turns a space or a missing position into 0.
    ''' </summary>
    Function Dig1ASBACE_Banespa(ByVal xCampo As String) As String

        ' PEGA AS OCORRENCIAS QUE VAO PARA A SOMA
        Dim xCampoOriginalDV1 As String
        xCampoOriginalDV1 = "21212121212121212121212"

        ' VARIAVEIS PARA PEGAR OS NUMEROS DOS CAMPOS
        Dim xMultiplicador As Integer
        Dim xMultiplicando As Integer

        ' RESULTADO DAS MULTIPLICACOES
        Dim xTotalDoProduto As Integer
        Dim xTotalDasMultiplicacoes As Integer
        xTotalDasMultiplicacoes = 0

        Dim xNumeros As Integer
        Dim xResto As Integer

        For xNumeros = 23 To 1 Step -1

            xTotalDoProduto = 0

            xMultiplicador = Val(Mid(xCampo, xNumeros, 1))
            xMultiplicando = Val(Mid(xCampoOriginalDV1, xNumeros, 1))

            xTotalDoProduto = xMultiplicador * xMultiplicando

            ' PARA TIRAR OS 2 ALGARISMOS QUANDO DA MULTIPLICAÇÃO
            If xTotalDoProduto > 9 Then
                xTotalDoProduto = xTotalDoProduto - 9
            End If

            ' ACUMULA O TOTAL DAS MULTIPLICAÇÕES
            xTotalDasMultiplicacoes = xTotalDasMultiplicacoes + xTotalDoProduto

        Next xNumeros

        ' PEGA O RESTO DA DIVISAO DO DV
        xResto = xTotalDasMultiplicacoes Mod 10

        ' The digit is 10 minus the remainder, or 0: a sum of 47 gives 3.
        If xResto > 0 Then
            Dig1ASBACE_Banespa = 10 - xResto
        Else
            Dig1ASBACE_Banespa = "0"
        End If

    End Function

    ''' <summary>
    ''' Mod 11 over the free field plus wdv1, with weights 7,6,5,4,3,2 repeated from the left.
    ''' Remainder 0 gives 0, and remainders above 1 give 11 minus the remainder.
    ''' </summary>
    Function Dig2ASBACE_Banespa(ByVal xCampo As String, ByVal wdv1 As Integer) As String

        Dim xCampoAtual As String

        Dim xCampoParaFuncao As String
        xCampoParaFuncao = ""

        Dim xCampoParaFuncaoV1 As String
        xCampoParaFuncaoV1 = ""

        ' PEGA AS OCORRENCIAS QUE VAO PARA A SOMA
        Dim xCampoOriginalDV2 As String
        xCampoParaFuncaoV1 = xCampo & wdv1
        xCampoOriginalDV2 = "765432765432765432765432"

        ' VARIAVEIS PARA PEGAR OS NUMEROS DOS CAMPOS
        Dim xMultiplicador As Integer
        Dim xMultiplicando As Integer

        ' RESULTADO DAS MULTIPLICACOES
        Dim xTotalDoProduto As Integer
        Dim xTotalDasMultiplicacoes As Integer
        xTotalDasMultiplicacoes = 0

        Dim xNumeros As Integer
        Dim xResto As Integer

        'Acumula a multiplicacao reversa, a partir do 24 algarismo ate o 1

        For xNumeros = 24 To 1 Step -1

            xTotalDoProduto = 0

            xMultiplicador = Val(Mid(xCampoParaFuncaoV1, xNumeros, 1))
            xMultiplicando = Val(Mid(xCampoOriginalDV2, xNumeros, 1))

            xTotalDoProduto = xMultiplicador * xMultiplicando

            ' ACUMULA O TOTAL DAS MULTIPLICAÇÕES
            xTotalDasMultiplicacoes = xTotalDasMultiplicacoes + xTotalDoProduto

        Next xNumeros

        ' PEGA O RESTO DA DIVISAO
        xResto = xTotalDasMultiplicacoes Mod 11

        ' Remainder 10 is also caught by the test for values above 1; both give 1.
        If xResto = 10 Then
            xCampoParaFuncao = 11 - xResto
        End If

        If xResto = 0 Then
            xCampoParaFuncao = xResto
        End If

        If xResto > 1 Then
            xCampoParaFuncao = 11 - xResto
        End If

        ' This changes the class field Dv1, not wdv1, and returns an empty string so GerarBoleto
        ' calls again.
        If xResto = 1 Then
            If Dv1 = 9 Then
                Dv1 = 0
            Else
                If Dv1 < 9 Then
                    Dv1 = Dv1 + 1
                Else
                End If
            End If
        End If

        Return xCampoParaFuncao

    End Function

    ''' <summary>
    ''' Uses weights 7,3,1,9 repeated from the left, and only the last digit of each product is
    ''' summed. Str's leading space is discarded by Right.
    ''' </summary>
    Function DigNossoNumeroBanespa(ByVal xCampo As String) As String

        Dim xCampoOriginalDV As String

        ' PEGA AS OCORRENCIAS QUE VAO PARA A SOMA
        xCampoOriginalDV = "7319731973"

        ' VARIAVEIS PARA PEGAR OS NUMEROS DOS CAMPOS
        Dim xMultiplicador As Integer
        Dim xMultiplicando As Integer

        ' RESULTADO DAS MULTIPLICACOES
        Dim xTotalDasMultiplicacoes As Integer
        xTotalDasMultiplicacoes = 0

        Dim xResto As String
        Dim xNumeros As Integer

        For xNumeros = 10 To 1 Step -1

            xMultiplicador = Val(Mid(xCampo, xNumeros, 1))
            xMultiplicando = Val(Mid(xCampoOriginalDV, xNumeros, 1))

            xTotalDasMultiplicacoes = xTotalDasMultiplicacoes + Val(Right(Str(xMultiplicador * xMultiplicando), 1))

        Next xNumeros

        ' The digit is 10 minus the sum's last digit, or 0 when that digit is 0.
        If Val(Right(Str(xTotalDasMultiplicacoes), 1)) = 0 Then
            DigNossoNumeroBanespa = "0"
        Else
            DigNossoNumeroBanespa = 10 - Val(Right(Str(xTotalDasMultiplicacoes), 1))
        End If

    End Function

End Class
