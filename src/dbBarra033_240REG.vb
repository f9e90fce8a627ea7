''' <summary>
''' Santander registered collection ("Cob. Reg. 240 Posições Santander"). The layout is that of
''' dbBarra033_240, whose nosso número and field check digits it uses, with carteira 101
''' (registered) in place of 102.
''' </summary>
Public Class dbBarra033_240REG
    Inherits dbBarra033_240

    ''' <summary>
    ''' Returns the 44-digit bar code, the 54-character typed line, the nosso número check digit
    ''' and the full nosso número (12 digits and the check digit) that the remittance file carries.
    ''' Bar code: 033, currency 9, check digit, due-date factor, value (10), 9, beneficiary code
    ''' (7), nosso número (13), IOF 0, carteira 101.
    ''' </summary>
    Public Shadows Function GERARBOLETO(ByVal agencia As String, ByVal CodigoCedente As String, ByVal NossoNumero As String, ByVal valor As Decimal, ByVal vencimento As Date) As ArrayList
        Dim lista As New ArrayList
        Dim cedente As String = Right(Trim(CodigoCedente).PadLeft(7, "0"c), 7)
        Dim nosso As String = Right(Trim(NossoNumero).PadLeft(12, "0"c), 12)
        Dim dv As String = DigNossoNumeroBanespa(nosso)
        nosso = nosso & dv
        Dim fator As Integer = DateDiff(DateInterval.Day, #10/7/1997#, vencimento.Date)
        If fator > 9999 Then fator = fator - 9000
        Dim fator_valor As String = Format(fator, "0000") & Format(Math.Round(valor * 100), "0000000000")
        Dim livre As String = "9" & cedente & nosso & "0101"
        Dim codigo As String = "0339" & fator_valor & livre
        Dim dv_codigo As Integer = DigitoCodigoBarras(codigo)
        lista.Add(Left(codigo, 4) & dv_codigo & Mid(codigo, 5))
        Dim campo1 As String = "0339" & Left(livre, 5)
        Dim campo2 As String = Mid(livre, 6, 10)
        Dim campo3 As String = Mid(livre, 16, 10)
        campo1 &= Dig1ASBACE_Banespa(campo1)
        campo2 &= Dig2ASBACE_Banespa(campo2)
        campo3 &= Dig3ASBACE_Banespa(campo3)
        lista.Add(Left(campo1, 5) & "." & Mid(campo1, 6) & " " & Left(campo2, 5) & "." & Mid(campo2, 6) & " " & Left(campo3, 5) & "." & Mid(campo3, 6) & " " & dv_codigo & " " & fator_valor)
        lista.Add(dv)
        lista.Add(nosso)
        Return lista
    End Function

    ''' <summary>
    ''' Modulo 11 over the 43 digits, weights 2 to 9 from the right; 0, 10 and 11 become 1.
    ''' </summary>
    Private Function DigitoCodigoBarras(ByVal codigo As String) As Integer
        Dim soma As Integer = 0
        For i As Integer = 0 To Len(codigo) - 1
            soma += Val(Mid(codigo, Len(codigo) - i, 1)) * (2 + i Mod 8)
        Next
        Dim dv As Integer = 11 - soma Mod 11
        If dv = 0 Or dv > 9 Then dv = 1
        Return dv
    End Function

End Class
