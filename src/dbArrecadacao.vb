''' <summary>
''' The collection bar code ("arrecadação", product 8) of the FEBRABAN layout and its typed line.
''' The 44 digits are: 8, the segment (1 public administration, 2 sanitation), the value kind
''' (6: effective value, check digit modulo 10), the general check digit, the value in cents (11),
''' the company's agreement number (4) and the free field: due date yyyyMMdd and nosso número
''' (17), the same layout the water reading file builds in GerarCodigoBarras.
''' </summary>
Public Class dbArrecadacao

    ''' <summary>
    ''' parcela and recebe_aposvencto are part of the call but not of the code: the installment is
    ''' already told apart by its nosso número, and payment after the due date is a term of the
    ''' bank agreement.
    ''' </summary>
    Public Function GERACODIGODEBARRA(ByVal convenio As String, ByVal valor As Decimal, ByVal nossonumero As String, ByVal vencimento As Date, ByVal parcela As Integer,
                                      ByVal recebe_aposvencto As String, ByVal segmento As String) As String
        Dim wsegmento As String = If(UCase(Trim(segmento)) = "SANEAMENTO", "2", "1")
        Dim wvalor As String = Format(Math.Round(valor * 100), "00000000000")
        Dim wnossonumero As String = Right(Trim(nossonumero).PadLeft(17, "0"c), 17)
        Dim wcodigo As String = "8" & wsegmento & "6" & wvalor & Trim(convenio).PadLeft(4, "0"c) & Format(vencimento, "yyyyMMdd") & wnossonumero
        Return Left(wcodigo, 3) & DigitoVerificador(wcodigo, "6") & Mid(wcodigo, 4)
    End Function

    ''' <summary>
    ''' The 48-digit typed line: the 44 digits in four blocks of 11, each followed by its own
    ''' check digit (modulo 10 or 11, as the code's third digit says), shown as
    ''' "85800000001-8 23450000000-9 ...".
    ''' </summary>
    Public Function LinhaDigitavel(ByVal codigobarra As String) As String
        Dim linha As String = ""
        For i As Integer = 0 To 3
            Dim bloco As String = Mid(codigobarra, i * 11 + 1, 11)
            linha &= bloco & "-" & DigitoVerificador(bloco, Mid(codigobarra, 3, 1)) & If(i < 3, " ", "")
        Next
        Return linha
    End Function

    ''' <summary>
    ''' Value kinds 6 and 7 use modulo 10 (weights 2, 1 from the right, products above 9 reduced to
    ''' the sum of their digits); 8 and 9 use modulo 11 (weights 2 to 9 from the right, remainders
    ''' 0 and 1 give 0, remainder 10 gives 1).
    ''' </summary>
    Public Function DigitoVerificador(ByVal numero As String, ByVal tipo_valor As String) As Integer
        Dim soma As Integer = 0
        If tipo_valor = "6" Or tipo_valor = "7" Then
            For i As Integer = 0 To Len(numero) - 1
                Dim produto As Integer = Val(Mid(numero, Len(numero) - i, 1)) * If(i Mod 2 = 0, 2, 1)
                soma += If(produto > 9, produto - 9, produto)
            Next
            Return (10 - soma Mod 10) Mod 10
        End If
        For i As Integer = 0 To Len(numero) - 1
            soma += Val(Mid(numero, Len(numero) - i, 1)) * (2 + i Mod 8)
        Next
        Dim resto As Integer = soma Mod 11
        If resto <= 1 Then Return 0
        If resto = 10 Then Return 1
        Return 11 - resto
    End Function

End Class
