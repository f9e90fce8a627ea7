''' <summary>
''' GERARBOLETO is the entry point. The other functions compute the check digits and the amount
''' field that it and Monta_CodBarras combine.
''' </summary>
Public Class dbBarra033_240

    ''' <summary>
    ''' Returns an ArrayList holding the 44-character barcode, the 54-character typeable line and
    ''' the our-number check digit, in that order. Branch and our-number are left-padded with zeros
    ''' to 4 and 12 characters before use.
    ''' </summary>
    Function GERARBOLETO(ByVal agencia As String, ByVal CodigoCedente As String, ByVal NossoNumero As String, ByVal valor As Decimal, ByVal vencimento As Date)
        Dim Dv As Integer = 0
        Dim varnossonumeroEnviado As String = ""
        Dim wcodigoMoeda As String = ""
        Dim matrizdeboletodetitulo As New ArrayList()
' Loops by GoTo, prepending one zero per pass until the branch is exactly four characters, e.g.
' "12" becomes "0012". The loop ends only when the length is exactly four.
Preencher_Variaveis:
        If Len(agencia) = 4 Then GoTo Conta1
        agencia = "0" + agencia
        GoTo Preencher_Variaveis
Conta1:

        ' A cedente code of another length only raises a message box, and the code below still
        ' runs with it.
        If Len(CodigoCedente) = 7 Then
            GoTo Conta_Nosso_Numero
        Else
            MsgBox("Erro no código do cedente!")
        End If

Conta_Nosso_Numero:

        ' Same zero padding for our-number, to the 12 digits that DigNossoNumeroBanespa reads
        ' position by position.
        If Len(NossoNumero) = 12 Then GoTo NossoNumero_ok
        NossoNumero = "0" + NossoNumero
        GoTo Conta_Nosso_Numero
NossoNumero_ok:

        Dv = DigNossoNumeroBanespa(NossoNumero)
        ' Appending the digit makes our-number 13 characters, the length that Monta_CodBarras
        ' slices into positions 1-7 and 8-13.
        NossoNumero = NossoNumero + CStr(Dv)
        varnossonumeroEnviado = NossoNumero
        wcodigoMoeda = CStr(9)
        matrizdeboletodetitulo = Monta_CodBarras("033", "9", valor.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture).Replace(".", ","), CStr(vencimento), NossoNumero, agencia + CodigoCedente, NossoNumero, CodigoCedente)
        ' Length failures are only reported; the list is returned either way.
        If Len(matrizdeboletodetitulo(0)) <> 44 Then
            MsgBox("Problemas na Geração do Codigo de Barras!")
        End If
        If Len(matrizdeboletodetitulo(1)) <> 54 Then
            MsgBox("Problemas na Geração da Linha Digitavel!")
        End If
        ' The check digit goes in third position, after the barcode and the line.
        matrizdeboletodetitulo.Add(Dv)
        GERARBOLETO = matrizdeboletodetitulo
    End Function


    ''' <summary>
    ''' Weights each of the 12 digits by the digit at the same position in X_Coop, sums the products
    ''' and reduces mod 11. A remainder of 10 gives 1, 0 or 1 give 0, and any other r gives 11 - r;
    ''' e.g. a sum of 92 leaves 4 and yields 7.
    ''' </summary>
    Function DigNossoNumeroBanespa(ByVal xCampo As String) As String
        Dim wcampo2 As String
        Dim i As Integer
        Dim wvalor As Integer
        Dim wmultiplicador As Integer
        Dim W_resul As Integer
        Dim wsoma As Integer = 0

        Dim X_Coop As String = "543298765432"

        wcampo2 = X_Coop
        wsoma = 0
        i = 12
RepetirDig:
        ' Val turns an empty or non-digit position into 0, so shorter input simply weighs fewer
        ' digits.
        wvalor = Val(Mid(xCampo, i, 1))
        wmultiplicador = Val(Mid(wcampo2, i, 1))
        wsoma = wsoma + (wvalor * wmultiplicador)
        i = i - 1
        If i >= 1 Then GoTo RepetirDig
        W_resul = wsoma Mod 11
        If W_resul = 1 Or W_resul = 1 Or W_resul = 10 Or W_resul = 0 Then
            If W_resul = 10 Then
                W_resul = 1
            Else
                If W_resul = 1 Or W_resul = 0 Then
                    W_resul = 0
                Else
                End If
            End If
        Else
            ' r - 11 is negative for r from 2 to 9, so flipping the sign gives 11 - r.
            W_resul = W_resul - 11
            If W_resul < 0 Then
                W_resul = W_resul * -1
            End If
        End If
        DigNossoNumeroBanespa = CStr(W_resul)
    End Function


    ''' <summary>
    ''' Turns the amount text into a 10-digit field in cents with no separator, expecting a comma as
    ''' the decimal mark. Examples: "123,45" pads to "0000123,45" and becomes "0000012345"; "123,5"
    ''' pads to "00000123,5" and becomes "0000012350"; "150" becomes "0000015000".
    ''' </summary>
    Function GeraValor(ByVal valor As String)
        Dim sVetor As Integer = 0
        Dim varnum As Integer = 0
        Dim fcont As Integer = 0
        If InStr(valor, ",") > 0 Then
            varnum = 18 - Len(valor)
FinanceiroTanto:
            If Len(valor) < 10 Then
                valor = "0" + valor
                GoTo FinanceiroTanto
            End If
            ' A comma at position 8 means two decimals, so the comma is dropped and a leading zero
            ' keeps the length at 10.
            If Mid(valor, 8, 1) = "," Then
                valor = "0" + Mid(valor, 1, 7) + Mid(valor, 9, 2)
            End If
            ' A comma at position 9 means one decimal, so the comma is dropped and a zero is
            ' appended for the missing cent.
            If Mid(valor, 9, 1) = "," Then
                valor = Mid(valor, 1, 8) + Mid(valor, 10, 1) + "0"
            End If
            sVetor = Len(valor)
        Else
            ' With no decimal part, two zeros for cents are appended before padding.
            valor = valor + "00"
FinanceiroNada:
            If Len(valor) < 10 Then
                valor = "0" + valor
                GoTo FinanceiroNada
            End If
        End If

        GeraValor = valor

    End Function


    ''' <summary>
    ''' Builds a 43-digit sequence and inserts its mod-11 digit at position 5 to form the barcode.
    ''' It then builds the typeable line from the same pieces, adding three mod-10 field digits.
    ''' Returns an ArrayList with the barcode first and the formatted line second.
    ''' </summary>
    Private Function Monta_CodBarras(ByVal Banco As String, ByVal Moeda As String, ByVal valor As String, ByVal Vencimento As String, ByVal Livre As String, ByVal agenciacedente As String, ByVal nossonumero As String, ByVal wcedente As String)
        Dim wsequenciaNum As String
        Dim dvcodbarra As Integer
        Dim wcodbarra As String = ""
        Dim ws_barra As String = ""
        Dim matriz_Cod_Barras As New ArrayList()
        Dim datacompara As Date
        Dim Fator_Vencimento As Integer
        datacompara = New Date(1997, 10, 7)

        ' Fator_Vencimento is the day count from datacompara to the due date. Values above 9999
        ' are reduced by 9000, e.g. 10000 becomes 1000, so the field stays four digits.
        Fator_Vencimento = DateDiff("d", datacompara, CDate(Vencimento))

        If (Fator_Vencimento > 9999) Then
            Fator_Vencimento = Fator_Vencimento - 9000
        End If

        valor = GeraValor(valor)

        ' The lengths add up to 43: bank 3, currency 1, factor 4, amount 10, one fixed digit,
        ' cedente 7, our-number 13 and four fixed digits. calcula_DV_CodBarras reads exactly 43
        ' digits.
        wsequenciaNum = Banco + Moeda + CStr(Fator_Vencimento) + valor + "9" + wcedente + nossonumero + "0102"
        dvcodbarra = calcula_DV_CodBarras(wsequenciaNum)
        ' The first four characters, the digit, then the remaining 39 give the 44-character
        ' barcode.
        ws_barra = Left(wsequenciaNum, 4) + CStr(dvcodbarra) + Right(wsequenciaNum, 39)
        wcodbarra = ws_barra
        Dim ws_agencia As String = agenciacedente
        ' agenciacedente is the branch (4) plus the cedente (7), so positions 5-8 are the first
        ' four cedente digits and positions 9-11 are its last three.
        Dim DV1 As Integer = Dig1ASBACE_Banespa("03399" & Mid(agenciacedente, 5, 4))
        Dim DV2 As Integer = Dig2ASBACE_Banespa(Mid(agenciacedente, 9, 3) & Mid(nossonumero, 1, 7))
        Dim DV3 As Integer = Dig3ASBACE_Banespa(Mid(nossonumero, 8, 6) & "0102")
        Dim DV4 As Integer = dvcodbarra
        Dim wlivre25 As String = CStr(Fator_Vencimento) + valor
        Dim WLD As String = ""
        Dim WL As String = ""

        ' With their digits the three fields are 10, 11 and 11 characters, followed by DV4 and the
        ' 14-character factor plus amount, 47 digits in all.
        WL = "03399" & Mid(agenciacedente, 5, 4) & DV1
        WL = WL & Mid(agenciacedente, 9, 3) & Mid(nossonumero, 1, 7) & DV2
        WL = WL & Mid(nossonumero, 8, 6) & "0102" & DV3
        WL = WL & DV4
        WL = WL & wlivre25

        matriz_Cod_Barras.Add(wcodbarra)

        ' Split as 5.5 5.6 5.6 1 14 with dots and spaces, which adds 7 characters and gives the 54
        ' that GERARBOLETO checks.
        WLD = Mid(WL, 1, 5) + "." + Mid(WL, 6, 5) & " " & _
              Mid(WL, 11, 5) + "." + Mid(WL, 16, 6) & " " & _
              Mid(WL, 22, 5) + "." + Mid(WL, 27, 6) & " " & _
              Mid(WL, 33, 1) + " " & _
              Mid(WL, 34, 14)

        matriz_Cod_Barras.Add(WLD)

        Monta_CodBarras = matriz_Cod_Barras
    End Function


    ''' <summary>
    ''' Reads the 43 digits from right to left with weights 2 to 9 repeating, sums the products and
    ''' takes 11 minus the sum mod 11, with results 10 and 11 becoming 1. E.g. a remainder of 3
    ''' gives 8, and a remainder of 0 or 1 gives 1.
    ''' </summary>
    Private Function calcula_DV_CodBarras(ByVal SEQUENCIA As String) As Integer
        Dim varmult As Integer
        Dim varLeitura As String
        Dim varCalculo As Integer
        Dim varsoma As Integer
        Dim varresultado As Integer
        Dim varcont As Integer
        Dim vdvcodbarra As Integer
        varmult = 2
        varcont = 1
sou:
        varLeitura = Mid(Right(SEQUENCIA, varcont), 1, 1)
        ' Weights restart at 2 after 9.
        If varmult > 9 Then
            varmult = 2
            varCalculo = 0
        End If
        varCalculo = CDbl(varLeitura) * varmult
        varsoma = varsoma + varCalculo
        varmult = varmult + 1
        varcont = varcont + 1

        If varcont <= 43 Then GoTo sou

        varresultado = varsoma Mod 11
        vdvcodbarra = 11 - varresultado
        If vdvcodbarra = 10 Or vdvcodbarra = 11 Then
            calcula_DV_CodBarras = 1
        Else
            calcula_DV_CodBarras = vdvcodbarra
        End If
    End Function


    ''' <summary>
    ''' Mod-10 digit over 9 digits weighted 2,1,2,... from the left and read right to left.
    ''' Two-digit products are reduced by 9. A sum mod 10 of 0 gives 0, otherwise the result is 10
    ''' minus the remainder, e.g. a sum of 23 gives 7.
    ''' </summary>
    Function Dig1ASBACE_Banespa(ByVal xCampo As String) As String

        Dim wcampo As String
        Dim wcampo2 As String
        Dim i As Integer
        Dim wvalor As Integer
        Dim wmultiplicador As Integer
        Dim wresultado As Integer
        Dim W_resul As Integer
        Dim wsoma As Integer = 0
        Dim wresp As Integer

        wcampo = "212121212"
        wcampo2 = wcampo
        wsoma = 0
        i = 9
RepetirDig:
        wresp = 0
        wvalor = Val(Mid(xCampo, i, 1))
        wmultiplicador = Val(Mid(wcampo2, i, 1))
        wresultado = wvalor * wmultiplicador
        ' Products reach at most 18, so subtracting 9 equals adding their two digits.
        If wresultado > 9 Then
            wresultado = wresultado - 9
        End If
        wsoma = wsoma + wresultado
        i = i - 1
        If i >= 1 Then GoTo RepetirDig
        W_resul = wsoma Mod 10
        If W_resul > 0 Then
            wresp = 10 - W_resul
            Dig1ASBACE_Banespa = CStr(wresp)
        Else
            wresp = 0
            Dig1ASBACE_Banespa = CStr(wresp)
        End If
    End Function


    ''' <summary>
    ''' Same mod-10 rule as Dig1ASBACE_Banespa, over 10 digits weighted 1,2,1,2,... from the left.
    ''' </summary>
    Function Dig2ASBACE_Banespa(ByVal xCampo As String) As String

        Dim wcampo As String
        Dim wcampo2 As String
        Dim i As Integer
        Dim wvalor As Integer
        Dim wmultiplicador As Integer
        Dim wresultado As Integer
        Dim W_resul As Integer
        Dim wsoma As Integer = 0
        Dim wresp As Integer

        wcampo = "1212121212"
        wcampo2 = wcampo
        wsoma = 0
        i = 10
RepetirDig:
        wresp = 0
        wvalor = Val(Mid(xCampo, i, 1))
        wmultiplicador = Val(Mid(wcampo2, i, 1))
        wresultado = wvalor * wmultiplicador
        If wresultado > 9 Then
            wresultado = wresultado - 9
        End If
        wsoma = wsoma + wresultado
        i = i - 1
        If i >= 1 Then GoTo RepetirDig
        W_resul = wsoma Mod 10
        If W_resul > 0 Then
            wresp = 10 - W_resul
            Dig2ASBACE_Banespa = CStr(wresp)
        Else
            wresp = 0
            Dig2ASBACE_Banespa = CStr(wresp)
        End If
    End Function

    ''' <summary>
    ''' Same rule as Dig2ASBACE_Banespa, applied to six our-number digits followed by four fixed
    ''' digits for the third field.
    ''' </summary>
    Function Dig3ASBACE_Banespa(ByVal xCampo As String) As String
        Dim wcampo As String
        Dim wcampo2 As String
        Dim i As Integer
        Dim wvalor As Integer
        Dim wmultiplicador As Integer
        Dim wresultado As Integer
        Dim W_resul As Integer
        Dim wsoma As Integer = 0
        Dim wresp As Integer

        wcampo = "1212121212"
        wcampo2 = wcampo
        wsoma = 0
        i = 10
RepetirDig:
        wresp = 0
        wvalor = Val(Mid(xCampo, i, 1))
        wmultiplicador = Val(Mid(wcampo2, i, 1))
        wresultado = wvalor * wmultiplicador
        If wresultado > 9 Then
            wresultado = wresultado - 9
        End If
        wsoma = wsoma + wresultado
        i = i - 1
        If i >= 1 Then GoTo RepetirDig
        W_resul = wsoma Mod 10
        If W_resul > 0 Then
            wresp = 10 - W_resul
            Dig3ASBACE_Banespa = CStr(wresp)
        Else
            wresp = 0
            Dig3ASBACE_Banespa = CStr(wresp)
        End If
    End Function

End Class
