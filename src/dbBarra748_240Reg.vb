' Builds a 44-digit payment-slip barcode and its 54-character formatted typeable line for bank
' code 748, from agency, post, assignor code, sequence number, amount and due date. GERARBOLETO
' pads the sequence number and appends its mod-11 check digit via DigNossoNumeroBanespa. It then
' hands the pieces to Monta_CodBarras. That routine turns the due date into a day factor and,
' through GeraValor, the amount into cents. It then derives the free-field, barcode and three
' line-field check digits from the other helpers. Nothing is kept between calls; every value flows
' through parameters and the returned ArrayList.
Option Strict Off
Option Explicit On

Public Class dbBarra748_240Reg
    ''' <summary>
    ''' Returns an ArrayList of barcode, formatted line, sequence check digit and the nine-character
    ''' sequence number; returns Nothing when the sequence number exceeds six digits.
    ''' </summary>
    Public Function GERARBOLETO(ByVal agencia As String, ByVal posto As String, _
                                ByVal CodigoCedente As String, ByVal NossoNumero As String, _
                                ByVal valor As Decimal, ByVal vencimento As Date, _
                                ByVal exercicio As Integer)

        Dim wcedente As String
        Dim wnossonumero As String
        Dim wdigito As Integer = 0
        Dim tnumero As String = ""
        Dim ncodigo As String = ""
        Dim resultado As New ArrayList

        ' Only warns; a wrong-length assignor code still goes on to generate output.
        If Len(CodigoCedente) <> 5 Then
            MsgBox("Erro no Formato do cedente! ex.: NNNNN")
        End If

        Do While Len(NossoNumero) < 6
            NossoNumero = "0" & NossoNumero
        Loop


        ' After padding, only an input longer than six digits fails this test.
        If Len(NossoNumero) <= 6 Then


            ' The year's last two digits come from the integer year, e.g. 2024 gives "24", so the
            ' check digit covers agency, post, assignor, year and sequence.
            wnossonumero = agencia & posto & CodigoCedente & Mid(exercicio, 3, 2) & NossoNumero

            wdigito = DigNossoNumeroBanespa(wnossonumero)
            ' Yields nine characters, e.g. year "24", sequence "000123" and digit 5 give
            ' "240001235".
            NossoNumero = Mid(exercicio, 3, 2) & NossoNumero & wdigito

            wcedente = NossoNumero
            ' The currency code is 9; it is stored as the text "9" and becomes the fourth barcode
            ' character.
            ncodigo = 9

            ' The amount is formatted with exactly two decimals and a comma, e.g. 1234.5 becomes
            ' "1234,50", which is the form GeraValor expects.
            resultado = Monta_CodBarras("748", _
                                        ncodigo, _
                                        valor.ToString("0.00", Globalization.CultureInfo.InvariantCulture).Replace(".", ","), _
                                        vencimento, _
                                        NossoNumero, _
                                        agencia & CodigoCedente, _
                                        NossoNumero, _
                                        CodigoCedente, _
                                        posto)

            ' Both lengths hold only when the post is two characters and the date factor has four
            ' digits, since Monta_CodBarras concatenates these parts without padding.
            If Len(resultado(0)) <> 44 Then
                MsgBox("Problemas na Geração do Codigo de Barras!")
            End If

            If Len(resultado.Item(1)) <> 54 Then
                MsgBox("Problemas na Geração da Linha Digitavel!")
            End If

            ' Callers read index 2 for the check digit and index 3 for the full sequence number.
            resultado.Add(wdigito)
            resultado.Add(wcedente)

            Return resultado
        Else
            MsgBox("Nosso Número Inválido para o Convênio (SICREDI) Selecionado!")
        End If

    End Function

    ''' <summary>
    ''' Mod-11 check digit over nineteen positions with a fixed weight string, for example 11 − 3 =
    ''' 8 when the remainder is 3.
    ''' </summary>
    Public Function DigNossoNumeroBanespa(ByVal xCampo As String) As String
        Dim xPeso As String
        Dim Resultado As Integer
        Dim i As Integer
        Dim c As Integer
        Dim p As Integer
        Dim tot As Integer
        Dim st As Integer
        Dim contador As Integer

        ' PadLeft never truncates, so with longer input only the first nineteen characters are
        ' weighted.
        xCampo = xCampo.PadLeft(19, "0")

        tot = 0
        xPeso = "4329876543298765432"

        For contador = 19 To 1 Step -1
            c = Val(Mid(xCampo, contador, 1))
            p = Val(Mid(xPeso, contador, 1))
            tot = tot + (c * p)
        Next

        st = tot Mod 11

        ' Remainders 0 and 1 map to 0 and remainder 10 maps to 1; every other remainder r gives 11
        ' − r.
        If st = 1 Or st = 1 Or st = 10 Or st = 0 Then
            If st = 10 Then
                st = 1
            ElseIf st = 1 Or st = 0 Then
                st = 0
            End If
        Else
            ' Subtracting 11 and negating gives 11 − r; remainder 4 gives −7, then 7.
            st = st - 11
            If st < 0 Then
                st = st * (-1)
            End If
        End If
        
        Return st
    End Function

    ''' <summary>
    ''' Converts a comma-decimal amount into ten digits of cents, e.g. "1234,50" becomes
    ''' "0000123450".
    ''' </summary>
    Public Function GeraValor(ByVal valor As String)

        Dim nvalor As Integer = 0
        Dim wVal As String
        Dim imp As Integer
        Dim i As Integer = 0

        imp = 0
        If InStr(valor, ",") > 0 Then
            imp = 18 - Len(valor)
            Do While Len(valor) < 10
                valor = "0" & valor
            Loop
            ' A comma at position 8 means two decimals after padding to ten; it is dropped and a
            ' zero is prepended to keep ten digits.
            If Mid(valor, 8, 1) = "," Then
                valor = "0" & Mid(valor, 1, 7) & Mid(valor, 9, 2)
            End If
            ' One decimal, e.g. "00001234,5", becomes "0000123450" by removing the comma and
            ' appending a zero.
            If Mid(valor, 9, 1) = "," Then
                valor = Mid(valor, 1, 8) & Mid(valor, 10, 1) & "0"
            End If
            nvalor = Len(valor)

        Else
            ' Whole amounts get "00" cents before padding, so "15" becomes "0000001500".
            valor = valor & "00"

            Do While Len(valor) < 10
                valor = "0" & valor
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
                            ByVal wcedente As String, _
                            ByVal posto As String)

        Dim ftrailer As Integer
        Dim WLivre As String
        Dim digitoverificador As Integer
        Dim sequencia As String
        Dim CodBarras As String
        Dim wdigitoverificadorgeral As String
        Dim wdigitoverificadorcampolivre As Integer
        Dim wdatafator As Integer
        Dim datafixa As Date
        Dim nCodBarras As String
        Dim arrCodigoBarras As New ArrayList
        Dim reslivre As String = ""

        datafixa = New Date(1997, 10, 7)
        Dim wlvr As String = ""


        ' Days from 7 Oct 1997 to the due date form the four-digit due factor.
        wdatafator = DateDiff("d", datafixa, Vencimento)

        ' Factors above 9999 restart at 1000, e.g. 10000 becomes 1000.
        If wdatafator > 9999 Then
            wdatafator = wdatafator - 9000
        End If

        valor = GeraValor(valor)


        ' Bank(3), currency(1), factor(4) and amount(10) are followed by a 24-character free field
        ' when the post has two characters; the free-field digit makes it 43.
        CodBarras = Banco & Moeda & wdatafator & valor & "11" & nossonumero & Mid(agenciacedente, 1, 4) & posto & wcedente & "10"

        wdigitoverificadorcampolivre = calcula_DV_CampoLivre("11" & nossonumero & Mid(agenciacedente, 1, 4) & posto & wcedente & "10")

        reslivre = "11" & nossonumero & Mid(agenciacedente, 1, 4) & posto & wcedente & "10" & wdigitoverificadorcampolivre

        ' The general digit is computed over those 43 characters, excluding its own position.
        digitoverificador = calcula_DV_CodBarras(CodBarras & wdigitoverificadorcampolivre)

        ' Inserts the general digit as the fifth character, giving 4 + 1 + 39 = 44 characters.
        nCodBarras = Left(CodBarras, 4) & digitoverificador & Right(CodBarras & wdigitoverificadorcampolivre, 39)

        WLivre = agenciacedente

        ' The first line field is "7489" plus the free field's first five characters, "11" and
        ' three sequence digits, so the digit covers exactly the shown nine characters.
        Dim digito1 As Integer = Dig1ASBACE_Banespa("748911" & Mid(nossonumero, 1, 3))

        Dim digito2 As Integer = Dig2ASBACE_Banespa(Mid(nossonumero, 4, 6) & Mid(agenciacedente, 1, 4))

        ' Positions 16 to 24 of the free field plus its check digit equal the ten characters shown
        ' in the third field.
        Dim digito3 As Integer = Dig3ASBACE_Banespa(Mid(reslivre, 16, 9) & wdigitoverificadorcampolivre)
        Dim digito4 As Integer = digitoverificador

        Dim sd As String = wdatafator & valor
        Dim LinhaDigitavel As String = ""


        ' Fields one to three carry 10, 11 and 11 digits, then the general digit, factor and
        ' amount, 47 digits in all.
        LinhaDigitavel = "7489" & Mid(reslivre, 1, 5) & digito1
        LinhaDigitavel = LinhaDigitavel & Mid(reslivre, 6, 10) & digito2
        LinhaDigitavel = LinhaDigitavel & Mid(reslivre, 16, 10) & digito3
        LinhaDigitavel = LinhaDigitavel & digito4
        LinhaDigitavel = LinhaDigitavel & sd

        arrCodigoBarras.Add(nCodBarras)

        ' Grouping 5.5 5.6 5.6 1 14 with three dots and four spaces gives the 54 characters
        ' GERARBOLETO checks.
        LinhaDigitavel = Mid(LinhaDigitavel, 1, 5) & "." & Mid(LinhaDigitavel, 6, 5) & " " & _
                         Mid(LinhaDigitavel, 11, 5) & "." & Mid(LinhaDigitavel, 16, 6) & " " & _
                         Mid(LinhaDigitavel, 22, 5) & "." & Mid(LinhaDigitavel, 27, 6) & " " & _
                         Mid(LinhaDigitavel, 33, 1) & " " & _
                         Mid(LinhaDigitavel, 34, 14)

        arrCodigoBarras.Add(LinhaDigitavel)

        Return arrCodigoBarras

    End Function
    ''' <summary>
    ''' Mod-11 digit with weights 2 to 9 cycling from the rightmost of 24 characters; results 10 and
    ''' 11 become 0.
    ''' </summary>
    Private Function calcula_DV_CampoLivre(ByVal SEQUENCIA As String) As Integer

        Dim peso As Integer
        Dim ctr As Integer
        Dim digito As String
        Dim resultado As Integer
        Dim result_resto As Integer
        Dim result_modulo As Integer
        peso = 2

        For ctr = 1 To 24 Step 1
            ' Right(SEQUENCIA, ctr) starts at the ctr-th character from the end, so the weights
            ' run right to left.
            digito = Mid(Microsoft.VisualBasic.Right(SEQUENCIA, ctr), 1, 1)
            If peso > 9 Then
                peso = 2
                resultado = 0
            End If
            resultado = digito * peso
            result_resto += resultado
            peso += 1

        Next ctr
        ' Only shows a message; the digit is still computed and returned.
        If result_resto < 11 Then
            MsgBox("ERRO, VERIFICAR CALCULO DO DIGITO VERIFICADOR CAMPO LIVRE LAYOUT CAIXA, PAGINA 11")
        End If
        result_modulo = result_resto Mod 11
        calcula_DV_CampoLivre = 11 - result_modulo

        If calcula_DV_CampoLivre > 9 Then
            calcula_DV_CampoLivre = 0
        Else
            calcula_DV_CampoLivre = calcula_DV_CampoLivre
        End If
    End Function
    ''' <summary>
    ''' Same weighting over 43 characters, but results 10 and 11 become 1 instead of 0.
    ''' </summary>
    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer

        Dim peso As Integer
        Dim ctr As Integer
        Dim digito As String
        Dim resultado As Integer
        Dim result_resto As Integer
        Dim result_modulo As Integer
        peso = 2

        For ctr = 1 To 43 Step 1
            digito = Mid(Microsoft.VisualBasic.Right(SEQUENCIA, ctr), 1, 1)
            If peso > 9 Then
                peso = 2
                resultado = 0
            End If
            resultado = digito * peso
            result_resto += resultado
            peso += 1

        Next ctr

        result_modulo = result_resto Mod 11
        calcula_DV_CodBarras = 11 - result_modulo

        If calcula_DV_CodBarras = 10 Or calcula_DV_CodBarras = 11 Then
            calcula_DV_CodBarras = 1
        Else
            calcula_DV_CodBarras = calcula_DV_CodBarras
        End If

    End Function
    ''' <summary>
    ''' Mod-10 digit over nine characters with weights 2,1,… from the left; two-digit products are
    ''' reduced by 9, e.g. 7 × 2 = 14 counts as 5.
    ''' </summary>
    Public Function Dig1ASBACE_Banespa(ByVal xCampo As String) As String

        Dim xPeso As String = "212121212"
        Dim Resultado As Integer
        Dim ResultadoFinal As Integer
        Dim i As Integer
        Dim c As Integer
        Dim p As Integer
        Dim tot As Integer = 0
        Dim st As Integer
        Dim contador As Integer
        For contador = 9 To 1 Step -1
            st = 0
            c = Val(Mid(xCampo, contador, 1))
            p = Val(Mid(xPeso, contador, 1))
            st = c * p
            If st > 9 Then
                st = st - 9
            End If
            tot = tot + (st)
        Next

        ' A total of 23 leaves 3 and returns 7; a multiple of ten returns "0".
        st = tot Mod 10
        If st > 0 Then
            Return 10 - st
        Else
            Return "0"
        End If

    End Function
    ''' <summary>
    ''' Same mod-10 rule over ten characters with weights starting at 1, used for the second line
    ''' field.
    ''' </summary>
    Public Function Dig2ASBACE_Banespa(ByVal xCampo As String) As String

        Dim xPeso As String
        Dim Resultado As Integer
        Dim ResultadoFinal As Integer
        Dim i As Integer
        Dim c As Integer
        Dim p As Integer
        Dim tot As Integer = 0
        Dim st As Integer
        Dim contador As Integer
        xPeso = "1212121212"
        For contador = 10 To 1 Step -1

            st = 0
            c = Val(Mid(xCampo, contador, 1))
            p = Val(Mid(xPeso, contador, 1))
            st = c * p
            If st > 9 Then
                st = st - 9
            End If
            tot = tot + (st)
        Next

        st = tot Mod 10
        If st > 0 Then
            Return 10 - st
        Else
            Return "0"
        End If

    End Function
    ''' <summary>
    ''' Identical in weights and rule to Dig2ASBACE_Banespa; here it checks the third line field.
    ''' </summary>
    Public Function Dig3ASBACE_Banespa(ByVal xCampo As String) As String

        Dim xPeso As String
        Dim Resultado As Integer
        Dim ResultadoFinal As Integer
        Dim i As Integer
        Dim c As Integer
        Dim p As Integer
        Dim tot As Integer = 0
        Dim st As Integer
        Dim contador As Integer

        xPeso = "1212121212"
        For contador = 10 To 1 Step -1

            st = 0
            c = Val(Mid(xCampo, contador, 1))
            p = Val(Mid(xPeso, contador, 1))
            st = c * p
            If st > 9 Then
                st = st - 9
            End If
            tot = tot + (st)
        Next

        st = tot Mod 10
        If st > 0 Then
            Return 10 - st
        Else
            Return "0"
        End If

    End Function
End Class
