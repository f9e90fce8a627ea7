''' <summary>
''' Builds a payment slip's 44-digit barcode, its spaced digitable line and the formatted nosso
''' número from a cedente code, a number, an amount and a due date. MontarBarra drives every step:
''' GeraValor turns the amount into ten digits of cents, the due date becomes a day-count factor,
''' the nosso número gets a modulo-11 digit, and a 24-digit free field is assembled and given its
''' own modulo-11 digit. The 43 digits around that free field then receive the general barcode
''' digit. Finally, linha cuts the barcode into three modulo-10 checked groups plus the barcode
''' digit and the factor/value group.
''' </summary>
Public Class dbBarraCaixaFederalRG
    'ter certeza de que foi declarado

    Dim DV11 As Integer
    ''' <summary>
    ''' Returns an ArrayList whose positions are fixed: barcode first, digitable line second,
    ''' formatted nosso número third, so callers read results by index.
    ''' </summary>
    Public Function MontarBarra(ByVal CodAgencia As String, ByVal CodCedente As String, _
                                ByVal NossoNumero As String, ByVal ValorTotal As String, _
                                ByVal DataVencimento As String)

        Dim DV11 As Integer
        Dim NOSSONUMERO_CAMPOLIVRE As String

        Dim CodigoBarras_DV0 As String

        'FORMATACAO AS VARIAVEIS PARA CONSTRUCAO DO CODIGO DE BARRAS E
        'LINHA DIGITAVEL
        Dim DataVencimentoFormatada As String = Mid(DataVencimento, 9, 2) & Mid(DataVencimento, 4, 2) & Mid(DataVencimento, 1, 2)

        ValorTotal = GeraValor(ValorTotal)

        'CALCULA DIAS DE DESDE DE FATOR VENCIMENTOS 07/10/1997
        Dim Dt As Date = New Date(1997, 10, 7)

        'CONFIRMA SE DATA VENCIMENTO É MENOR
        Dim Dt_Vencimento As Integer = 0
        ' A due date 1000 days after the base gives factor 1000.
        Dt_Vencimento = DateDiff("d", Dt, DataVencimento)

        ' Only one reduction is applied, so a factor of 10000 becomes 1000 and 10001 becomes 1001.
        If (Dt_Vencimento) > 9999 Then
            Dt_Vencimento = (Dt_Vencimento - 9000) 'na prática reduz os dias então toda vez que o fator acabar volta a contar nos 1000
        End If
        ' From here on DataVencimento holds the factor digits, not a date, and both the
        ' check-digit sequence and the barcode embed it as the four digits after the prefix.
        DataVencimento = Dt_Vencimento
        'FATOR DE VENCIMENTO CONCLUIDO



        '*************************************************************
        '*** CALCULA DIGITO VERIFICADOR NOSSO NUMERO EM CAMPO LIVRE ***
        '*************************************************************

        NossoNumero = NossoNumero.PadLeft(15, "0")

        ' PadLeft never shortens, so this check can only trip on inputs longer than 15 characters.
        If (Len(NossoNumero) <> 15) Then
            MsgBox("Nosso Numero Inválido!")
        End If

        Dim NOSSONUMERO_SEM_DV As String
        ' Gives 17 digits: "14" plus the 15 padded digits, which are the input to the nosso número
        ' digit and the source of the free field slices.
        NOSSONUMERO_SEM_DV = "14" & NossoNumero

        ' Weights 2 to 9 from the right; for "14" followed by fourteen zeros and a 1 the sum is
        ' 1*2 + 4*9 + 1*2 = 40, 40 mod 11 = 7, so the digit is 4.
        DV11 = CalculoNosso_DV11(NOSSONUMERO_SEM_DV)

        ' CalculoNosso_DV11 returns 11 minus a remainder, so it yields 1 to 11; the results 10 and
        ' 11 are folded into 0 here.
        If DV11 > 9 Then DV11 = 0

        Dim Cd_Certo As Integer

        'Pega Nosso Numero SEM DV e Calcula Digito Verificador do Nosso Numero
        NOSSONUMERO_CAMPOLIVRE = CodCedente & Mid(NOSSONUMERO_SEM_DV, 3, 3) & "1" & Mid(NOSSONUMERO_SEM_DV, 6, 3) & "4" & Mid(NOSSONUMERO_SEM_DV, 9, 9)
        Cd_Certo = calcula_DV_CampoLivre(NOSSONUMERO_CAMPOLIVRE)
        ' The free field is now 25 digits, filling barcode positions 20 to 44.
        NOSSONUMERO_CAMPOLIVRE = NOSSONUMERO_CAMPOLIVRE & Cd_Certo


        '*************************************************************
        '***                 CÓDIGO DE BARRAS                      ***
        '*************************************************************
        'CALCULA DIGITO VERIFICADOR CAMPO LIVRE DO CODIGO DE BARRA
        Dim SEQ_DV As String = ""
        ' 4 + 4 + 10 + 25 = 43 digits, the length calcula_DV_CodBarras expects; the check digit
        ' itself is left out.
        SEQ_DV = "1049" & DataVencimento & ValorTotal & NOSSONUMERO_CAMPOLIVRE

        CodigoBarras_DV0 = calcula_DV_CodBarras(SEQ_DV)
        CodigoBarras_DV0 = LTrim(CodigoBarras_DV0)

        Dim COD_BARRA As String = ""
        ' The check digit is inserted as the fifth character, making 44 characters; linha relies
        ' on these fixed positions.
        COD_BARRA = "1049" & CodigoBarras_DV0 & DataVencimento & ValorTotal & NOSSONUMERO_CAMPOLIVRE

        'CALCULO DA LINHA DIGITAVEL
        Dim linhadig As String = ""
        linhadig = linha(COD_BARRA)

        ' Shown form is the 17-digit number, a hyphen, then the modulo-11 digit.
        NossoNumero = NOSSONUMERO_SEM_DV & "-" & DV11

        Dim lista0 As New ArrayList
        lista0.Add(COD_BARRA)
        lista0.Add(linhadig)
        lista0.Add(NossoNumero)

        Return lista0

    End Function
    ''' <summary>
    ''' Produces ten digits of cents: "1234,56" pads to "0001234,56" and becomes "0000123456";
    ''' "1234,5" pads to "00001234,5" and becomes "0000123450"; "150" becomes "0000015000".
    ''' </summary>
    Public Function GeraValor(ByVal WXGERAVALOR As String)

        Dim CONTADOR As Integer = 0
        Dim CONTADOR1 As Integer = 0

        If InStr(WXGERAVALOR, ",") > 0 Then
            CONTADOR1 = 18 - (Len(WXGERAVALOR))
            Do While Len(WXGERAVALOR) < 10
                WXGERAVALOR = "0" & WXGERAVALOR
            Loop
            ' A comma at position 8 means two decimals; it is dropped and a zero prepended to keep
            ' ten characters.
            If Mid(WXGERAVALOR, 8, 1) = "," Then
                WXGERAVALOR = "0" & Mid(WXGERAVALOR, 1, 7) & Mid(WXGERAVALOR, 9, 2)
            End If
            ' A comma at position 9 means one decimal; the comma is dropped and a trailing zero
            ' added.
            If Mid(WXGERAVALOR, 9, 1) = "," Then
                WXGERAVALOR = Mid(WXGERAVALOR, 1, 8) & Mid(WXGERAVALOR, 10, 1) & "0"
            End If
            Dim TAMANHO As Integer = Len(WXGERAVALOR)
        Else
            WXGERAVALOR = WXGERAVALOR & "00"
            Do While Len(WXGERAVALOR) < 10
                WXGERAVALOR = "0" & WXGERAVALOR
            Loop
        End If
        Return (WXGERAVALOR)

    End Function

    ''' <summary>
    ''' Returns an empty string for non-numeric input; otherwise weights cycle 2 through 9 starting
    ''' at the rightmost digit.
    ''' </summary>
    Public Function CalculoNosso_DV11(ByVal strNumero As String) As String
        '***************************************
        '*** DV 11
        '***************************************
        Dim i As Integer
        Dim intDigito As Integer
        Dim Multiplicador As Integer
        Dim intSoma As Integer
        Dim resto As Integer

        'VERIFIQUE SE É NUMERICO
        If Not IsNumeric(strNumero) Then
            CalculoNosso_DV11 = ""
            Exit Function
        End If

        'INICIALIZA VARIAVEIS
        Multiplicador = 2

        ' FAÇA A SEGUINTE SOMA
        For i = Len(strNumero) To 1 Step -1
            intDigito = Val(Mid(strNumero, i, 1)) * Multiplicador
            intSoma = intSoma + intDigito
            If Multiplicador = 9 Then
                Multiplicador = 2
            Else
                Multiplicador = Multiplicador + 1
            End If
        Next

        ' Sums below 11 return 11 minus the sum directly and show a message instead of using the
        ' remainder.
        If intSoma < 11 Then
            CalculoNosso_DV11 = CStr(11 - intSoma)
            MsgBox("erro na geracao do código, contate o suporte técnico!")
            Exit Function
        End If

        ' PEGA RESTO DE DIVISÃO, POR ONZE
        resto = intSoma Mod 11

        ' SUBTRAI RESTO DE INTEGER, POR 11
        ' COMO A DIVISAO E SEMPE MENOR QUE ONZE NAO POSSUI DEZENAS
        ' ENTAO A SUBTRACAO POR 11 SEMPTE GERA NUMERO UNITARIO

        CalculoNosso_DV11 = 11 - resto

    End Function
    ''' <summary>
    ''' Right(SEQUENCIA, n) taken to its first character reads the n-th digit from the right, so the
    ''' loop walks exactly 24 digits right to left with weights 2 to 9 repeating.
    ''' </summary>
    Private Function calcula_DV_CampoLivre(ByVal SEQUENCIA As String) As Integer
        Dim CONT_MULT As Integer, CONT_COL As Integer
        Dim MULTIPLICADOR As Integer, TOTAL_SOMA As Integer
        Dim RESULTADO_MULT As Integer, coluna As String
        Dim RESTO_DV As Integer, DV_CERTO As Integer

        MULTIPLICADOR = 2 : CONT_MULT = 1
        TOTAL_SOMA = 0
        For CONT_COL = 1 To 24 Step 1
            coluna = Mid(Right(SEQUENCIA, CONT_MULT), 1, 1)
            If MULTIPLICADOR > 9 Then
                MULTIPLICADOR = 2
                RESULTADO_MULT = 0
            End If
            ' The character is converted implicitly to a number before multiplying.
            RESULTADO_MULT = coluna * MULTIPLICADOR
            TOTAL_SOMA = TOTAL_SOMA + RESULTADO_MULT
            MULTIPLICADOR = MULTIPLICADOR + 1
            CONT_MULT = CONT_MULT + 1
        Next
        If TOTAL_SOMA < 11 Then
            MsgBox("ERRO, VERIFICAR CALCULO DO DIGITO VERIFICADOR CAMPO LIVRE LAYOUT CAIXA, PAGINA 11")
        End If

        RESTO_DV = TOTAL_SOMA Mod 11
        DV_CERTO = 11 - RESTO_DV
        ' 11 minus the remainder gives 1 to 11; 10 and 11 become 0.
        If DV_CERTO > 9 Then
            Return (0)
        Else
            Return (DV_CERTO)
        End If
    End Function
    ''' <summary>
    ''' Same right-to-left 2-to-9 weighting as the free field digit, over 43 digits.
    ''' </summary>
    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer
        Dim CONT_MULT As Integer, CONT_COL As Integer
        Dim MULTIPLICADOR As Integer, TOTAL_SOMA As Integer
        Dim RESULTADO_MULT As Integer, coluna As String
        Dim RESTO_DV As Integer, DV_CERTO As Integer

        MULTIPLICADOR = 2 : CONT_MULT = 1
        TOTAL_SOMA = 0
        For CONT_COL = 1 To 43 Step 1
            coluna = Mid(Right(SEQUENCIA, CONT_MULT), 1, 1)
            If MULTIPLICADOR > 9 Then
                MULTIPLICADOR = 2
                RESULTADO_MULT = 0
            End If
            RESULTADO_MULT = coluna * MULTIPLICADOR
            TOTAL_SOMA = TOTAL_SOMA + RESULTADO_MULT
            MULTIPLICADOR = MULTIPLICADOR + 1
            CONT_MULT = CONT_MULT + 1
        Next
        RESTO_DV = TOTAL_SOMA Mod 11
        If TOTAL_SOMA < 11 Then
            MsgBox("ERRO DIGITO VERIFICADOR CODIGO DE BARRAS LAYOUT CAIXA FOLHA 11")
        End If

        DV_CERTO = 11 - RESTO_DV
        ' Unlike the free field digit, 10 and 11 become 1 here, so the barcode digit is never 0.
        If DV_CERTO = 0 Or DV_CERTO > 9 Then
            Return (1)
        Else
            Return (DV_CERTO)
        End If
    End Function
    ''' <summary>
    ''' Expects the 44-character barcode: positions 1-4 prefix, 5 check digit, 6-9 factor, 10-19
    ''' value, 20-44 free field.
    ''' </summary>
    Public Function linha(ByVal strNumero As String) As String

        Dim BLOCO1 As String = Mid(strNumero, 1, 4)
        Dim PARTE_CAMPO_LIVRE As String = Mid(strNumero, 20, 5)
        Dim DV1 As String

        ' First group is the prefix plus the first five free field digits; its modulo-10 digit
        ' makes ten characters, split 5 and 5 by a dot.
        DV1 = Calculo_DV10(BLOCO1 & PARTE_CAMPO_LIVRE)
        ' Str puts a leading space before non-negative numbers, which is why the digit is trimmed
        ' before concatenation.
        DV1 = LTrim(DV1)
        Dim CAMPO_LIVRE As String = BLOCO1 & PARTE_CAMPO_LIVRE & DV1
        Dim I1 As String = Mid(CAMPO_LIVRE, 1, 5)
        Dim CLR1 As String = Mid(CAMPO_LIVRE, 6)
        Dim LR As String = I1 & "." & CLR1

        ' Second group is barcode positions 25-34, giving eleven characters split 5 and 6.
        BLOCO1 = Mid(strNumero, 25, 5)
        PARTE_CAMPO_LIVRE = Mid(strNumero, 30, 5)
        DV1 = Calculo_DV10(BLOCO1 & PARTE_CAMPO_LIVRE)
        DV1 = LTrim(DV1)
        CAMPO_LIVRE = BLOCO1 & PARTE_CAMPO_LIVRE & DV1
        I1 = Mid(CAMPO_LIVRE, 1, 5)
        CLR1 = Mid(CAMPO_LIVRE, 6)
        Dim ALR As String = I1 & "." & CLR1

        ' Third group is barcode positions 35-44, formatted the same way.
        BLOCO1 = Mid(strNumero, 35, 5)
        PARTE_CAMPO_LIVRE = Mid(strNumero, 40, 5)
        DV1 = Calculo_DV10(BLOCO1 & PARTE_CAMPO_LIVRE)
        DV1 = LTrim(DV1)
        CAMPO_LIVRE = BLOCO1 & PARTE_CAMPO_LIVRE & DV1
        I1 = Mid(CAMPO_LIVRE, 1, 5)
        CLR1 = Mid(CAMPO_LIVRE, 6)
        Dim ALR1 As String = I1 & "." & CLR1

        Dim BLOCO3 As String = Mid(strNumero, 5, 1)
        Dim BLOCO4 As String = Mid(strNumero, 6, 14)
        ' The groups end with the barcode check digit alone and then the 14 factor and value
        ' digits.
        Return (LR & " " & ALR & " " & ALR1 & " " & BLOCO3 & " " & BLOCO4)

    End Function

    ''' <summary>
    ''' Weights alternate 2 and 1 from the rightmost digit; a product above 9 adds its two digits,
    ''' so 8*2 = 16 counts as 7.
    ''' </summary>
    Public Function Calculo_DV10(ByVal strNumero As String) As String
        Dim i As Integer
        Dim intDigito As Integer
        Dim intResultado As Integer
        Dim Multiplicador As Integer
        Dim intSoma As Integer
        Dim intResto As Integer

        If Not IsNumeric(strNumero) Then
            Calculo_DV10 = ""
            Exit Function
        End If

        Multiplicador = 2

        For i = Len(strNumero) To 1 Step -1
            intDigito = Val(Mid(strNumero, i, 1)) * Multiplicador

            If intDigito > 9 Then
                intDigito = Val(Left(intDigito, 1)) + Val(Right(intDigito, 1))
            End If
            intSoma = intSoma + intDigito

            Multiplicador = IIf(Multiplicador = 2, 1, 2)
        Next

        If intSoma < 10 Then
            intResultado = 10
        Else
            ' Rounds a two-digit sum up to the next ten: 37 gives 40 and a digit of 3, while 40
            ' gives 50, so a difference of 10 is mapped to "0".
            intResultado = 10 * (Val(Left(intSoma, 1)) + 1)
        End If

        intResto = intResultado - intSoma

        Select Case intResto
            Case 0
                Calculo_DV10 = "0"
            Case 10
                Calculo_DV10 = "0"
            Case Else
                Calculo_DV10 = Str(intResto)
        End Select
    End Function
End Class
