''' <summary>
''' Builds a barcode, a typed line and a formatted nosso número from a cedente code, a number, a
''' comma-decimal amount and a due date laid out as dd/mm/yyyy. CalculoNosso_DV11 checks "24" plus
''' the yymmdd date and the padded number. These parts are then interleaved into a free field closed
''' by calcula_DV_CampoLivre. A literal prefix, the day count and the amount precede it, and the
''' calcula_DV_CodBarras digit goes in fifth before linha formats the result. Several checks report
''' through MsgBox and carry on.
''' </summary>
Public Class dbBarraCaixaFederalSR

    Private DV11 As Integer

    ''' <summary>
    ''' Returns an ArrayList of barcode, typed line and nosso número, or Nothing for an over-long
    ''' number.
    ''' </summary>
    Public Function MontarBarra(ByVal CodAgencia As String,
                                ByVal CodCedente As String,
                                ByVal NossoNumero As String,
                                ByVal ValorTotal As String,
                                ByVal DataVencimento As String) As Object

        ' AAACCCCCCCCCIIIIPPPPPPPPP

        Dim DV11 As Integer
        Dim CodBarraDig_Vert As String

        ' Day, month and the last two year digits come from fixed positions, so dd/mm/yyyy yields
        ' yymmdd.
        Dim DataVencimentoBarra As String = Mid(DataVencimento, 9, 2) & Mid(DataVencimento, 4, 2) & Mid(DataVencimento, 1, 2)
        ' A comma is expected as the decimal separator; without one, "150" becomes "0000015000".
        ValorTotal = GeraValor(ValorTotal)


        Dim baseData As Date = New Date(1997, 10, 7)

        Dim iDiasDateDiff As Integer = 0

        ' Whole days from the base date, with CDate using the current culture. Unparsable text
        ' throws, and nothing here catches it.
        iDiasDateDiff = (DateDiff("d", baseData, CDate(DataVencimento)))

        ' A count of 10000 becomes 1000, keeping four digits.
        If iDiasDateDiff > 9999 Then
            iDiasDateDiff = iDiasDateDiff - 9000
        End If

        ' From here DataVencimento holds the day-count text, not the date.
        DataVencimento = CStr(iDiasDateDiff)


        'NUMERO DO NOSSO NUMERO


        NossoNumero = NossoNumero.PadLeft(9, "0")

        ' PadLeft never shortens, so this fires only above 9 digits, and after the message the
        ' method returns Nothing without building a barcode.
        If Len(NossoNumero) <> 9 Then
            MsgBox("Nosso Numero Inválido!")
            Return Nothing
        End If

        'cODIGO DO SINAL CONJUNTO DE CARACTERES VARIAVEIS DEFINICAO PELO BANCO
        'P:TIPO DA COBRANÃ‡A

        Dim NOSSONUMEROPARADV11 As String

        ' 17 characters: "24", the six yymmdd digits and the nine-digit number.
        NOSSONUMEROPARADV11 = "24" & DataVencimentoBarra & NossoNumero

        ' The String result is converted to Integer implicitly. The empty string returned for
        ' non-numeric input fails that conversion and throws.
        DV11 = CalculoNosso_DV11(NOSSONUMEROPARADV11)

        ' Once the sum reaches 11 the result is 1 to 11, so 10 and 11 collapse to 0; a sum of 121
        ' leaves 0 and ends as 0.
        If DV11 > 9 Then
            DV11 = 0
        End If

        'CAMPO LIVRE 

        Dim CampoLivreBarra As String
        ' Characters 3-5 and 6-8 are yym and mdd, so the field is CodCedente, yym, "2", mdd, "4"
        ' and the number. calcula_DV_CampoLivre reads 24 characters, which this gives when
        ' CodCedente has seven.
        CampoLivreBarra = CodCedente & Mid(NOSSONUMEROPARADV11, 3, 3) & "2" &
                            Mid(NOSSONUMEROPARADV11, 6, 3) & "4" & NossoNumero


        Dim DV_CampoLivre As Integer
        DV_CampoLivre = calcula_DV_CampoLivre(CampoLivreBarra)
        CampoLivreBarra = CampoLivreBarra & DV_CampoLivre


        'codigo de barra
        Dim ParaCalculoCodBarra As String = ""
        ' The four literal characters, the day count, ten amount digits and the 25-character free
        ' field make the 43 characters that calcula_DV_CodBarras reads.
        ParaCalculoCodBarra = "1049" & DataVencimento & ValorTotal & CampoLivreBarra

        CodBarraDig_Vert = calcula_DV_CodBarras(ParaCalculoCodBarra)
        CodBarraDig_Vert = LTrim(CodBarraDig_Vert)

        Dim BarraFormatada As String = ""
        BarraFormatada = "1049" & CodBarraDig_Vert & DataVencimento & ValorTotal & CampoLivreBarra

        Dim LinhaDigitavel As String = ""
        LinhaDigitavel = linha(BarraFormatada)
        ' The returned nosso número is the 17-character check sequence, a hyphen and DV11, not the
        ' padded number alone.
        NossoNumero = NOSSONUMEROPARADV11 & "-" & DV11
        Dim ReturnList As New ArrayList

        ReturnList.Add(BarraFormatada)
        ReturnList.Add(LinhaDigitavel)
        ReturnList.Add(NossoNumero)

        Return ReturnList

    End Function

    ''' <summary>
    ''' The comma case pads to ten characters and drops the comma, so "1234,56" becomes "0001234,56"
    ''' and then "0000123456". A comma at position nine gets a trailing zero instead.
    ''' </summary>
    Function GeraValor(ByVal WXGERAVALOR As String)
        Dim tamanho As Integer = 0
        Dim dif As Integer = 0
        Dim carac As Integer = 0


        If InStr(WXGERAVALOR, ",") > 0 Then
            dif = 18 - Len(WXGERAVALOR)
            Do While Len(WXGERAVALOR) < 10
                WXGERAVALOR = "0" & WXGERAVALOR
            Loop
            If Mid(WXGERAVALOR, 8, 1) = "," Then
                WXGERAVALOR = "0" & Mid(WXGERAVALOR, 1, 7) & Mid(WXGERAVALOR, 9, 2)
            End If
            If Mid(WXGERAVALOR, 9, 1) = "," Then
                WXGERAVALOR = Mid(WXGERAVALOR, 1, 8) & Mid(WXGERAVALOR, 10, 1) & "0"
            End If
            tamanho = Len(WXGERAVALOR)

        Else
            WXGERAVALOR = WXGERAVALOR & "00"
            Do While Len(WXGERAVALOR) < 10
                WXGERAVALOR = "0" & WXGERAVALOR
            Loop
        End If
        Return WXGERAVALOR

    End Function

    ''' <summary>
    ''' Weights run 2 to 9 from the right, restarting at 2, and two-digit products are not folded.
    ''' The result is 11 minus the sum Mod 11, as text. A sum below 11 shows a message and returns
    ''' 11 minus the sum, and non-numeric input returns an empty string.
    ''' </summary>
    Public Function CalculoNosso_DV11(ByVal strNumero As String) As String

        Dim intTamanho As Integer
        Dim intMultiplicador As Integer
        Dim I As Integer
        Dim intResultado As Integer
        Dim intProduto As Integer
        Dim intDV10 As Integer

        If Not IsNumeric(strNumero) Then

            CalculoNosso_DV11 = ""
            Exit Function
        End If

        intMultiplicador = 2
        intProduto = 0

        intTamanho = Len(strNumero)

        For I = intTamanho To 1 Step -1 'Leitura de dados da direita para esquerda

            intResultado = Val(Mid(strNumero, I, 1)) * intMultiplicador 'Multipicacao
            intProduto = intProduto + intResultado 'Somatório dos produtos

            If intMultiplicador = 9 Then
                intMultiplicador = 2
            Else
                intMultiplicador = intMultiplicador + 1
            End If

        Next


        If intProduto < 11 Then

            CalculoNosso_DV11 = CStr(11 - intProduto)
            MsgBox("erro na geracao do código, contate o suporte técnico!")
            Exit Function

        Else
            intDV10 = Int(intProduto Mod 11)
            CalculoNosso_DV11 = 11 - intDV10

        End If

    End Function

    ''' <summary>
    ''' Uses the 2-to-9 weights over the 24 rightmost characters. A sum of 130 leaves 9, giving 2,
    ''' and 10 or 11 become 0. A sum below 11 only shows a message, and the digit is still returned.
    ''' </summary>
    Private Function calcula_DV_CampoLivre(ByVal SEQUENCIA As String) As Integer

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
        Do While i <> 25
            Dim texto As String = Mid(Microsoft.VisualBasic.Right(SEQUENCIA, i), 1, 1)

            If mult > 9 Then
                mult = 2
                produto = 0
            End If

            ' texto is converted to a number implicitly, so a non-digit character throws here.
            produto = texto * mult
            soma = soma + produto

            mult = mult + 1

            i = i + 1
        Loop

        If soma < 11 Then
            MsgBox("ERRO, VERIFICAR CALCULO DO DIGITO VERIFICADOR CAMPO LIVRE LAYOUT CAIXA, PAGINA 11")
        End If


        mod11 = soma Mod 11

        resto = 11 - mod11

        If resto > 9 Then
            Return 0
        Else
            Return resto
        End If

    End Function

    ''' <summary>
    ''' Uses the 2-to-9 weights over the 43 rightmost characters. A sum of 200 leaves 2, giving 9,
    ''' while remainders 0 and 1 give 11 and 10, both returned as 1. The message appears only for
    ''' sums below 11, and the digit is still returned.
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

        Do While i <> 44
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

        If soma < 11 Then
            MsgBox("ERRO DIGITO VERIFICADOR CODIGO DE BARRAS LAYOUT CAIXA FOLHA 11")
        End If

        resto = 11 - mod11


        If resto = 0 Or resto > 9 Then
            Return 1
        Else
            Return resto
        End If

    End Function

    ''' <summary>
    ''' Uses the same grouping as in the other class: positions 1-4 with 20-24, then 25-34 and
    ''' 35-44. Each group gets a Calculo_DV10 digit and a dot after its fifth character, followed by
    ''' the check digit at position 5 and positions 6-19.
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
    ''' Weights 2 and 1 alternate from the right, and two-digit products fold (8 x 2 = 16 gives 7).
    ''' The digit is the distance to the next multiple of ten, built from the sum's first digit, so
    ''' 23 gives 30 and 7, and a gap of 10 becomes "0".
    ''' </summary>
    Public Function Calculo_DV10(ByVal strNumero As String) As String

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

        intProximoMult10 = 0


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

                ' Str leaves a leading space on positive digits, hence the LTrim calls in linha.
                Calculo_DV10 = Str(tmp)

        End Select

    End Function



End Class
