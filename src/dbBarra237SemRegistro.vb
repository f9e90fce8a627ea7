''' <summary>
''' Bradesco (237) bank slip, for "Cobrança Sem Registro" and "Cobrança 240 Posições". Bar code:
''' 237, currency 9, check digit, due-date factor, value (10) and the free field: branch (4),
''' carteira (2), nosso número (11), account (7) and 0.
''' </summary>
Public Class dbBarra237SemRegistro

    ''' <summary>
    ''' Returns the 44-digit bar code, the 54-character typed line and the nosso número check digit.
    ''' The account is conta for "Cobrança 240 Posições" and the agreement (convenio) otherwise.
    ''' </summary>
    Public Function GerarBoleto(ByVal nossonumero As String, ByVal valor As Decimal, ByVal vencimento As Date, ByVal convenio As String, ByVal carteira As String, ByVal agencia As String,
                                ByVal tipo As String, ByVal conta As String) As ArrayList
        Dim lista As New ArrayList
        Dim wcarteira As String = Right(Trim(carteira).PadLeft(2, "0"c), 2)
        Dim wnosso As String = Right(Trim(nossonumero).PadLeft(11, "0"c), 11)
        Dim wconta As String = If(tipo = "Cobrança 240 Posições" And Trim(conta) <> "", conta, convenio)
        wconta = Right(Trim(wconta).PadLeft(7, "0"c), 7)
        Dim fator As Integer = DateDiff(DateInterval.Day, #10/7/1997#, vencimento.Date)
        If fator > 9999 Then fator = fator - 9000
        Dim fator_valor As String = Format(fator, "0000") & Format(Math.Round(valor * 100), "0000000000")
        Dim livre As String = Right(Trim(agencia).PadLeft(4, "0"c), 4) & wcarteira & wnosso & wconta & "0"
        Dim codigo As String = "2379" & fator_valor & livre
        Dim soma As Integer = 0
        For i As Integer = 0 To 42
            soma += Val(Mid(codigo, 43 - i, 1)) * (2 + i Mod 8)
        Next
        Dim dv_codigo As Integer = 11 - soma Mod 11
        If dv_codigo = 0 Or dv_codigo > 9 Then dv_codigo = 1
        lista.Add(Left(codigo, 4) & dv_codigo & Mid(codigo, 5))
        Dim campo1 As String = "2379" & Left(livre, 5)
        Dim campo2 As String = Mid(livre, 6, 10)
        Dim campo3 As String = Mid(livre, 16, 10)
        campo1 &= Modulo10(campo1)
        campo2 &= Modulo10(campo2)
        campo3 &= Modulo10(campo3)
        lista.Add(Left(campo1, 5) & "." & Mid(campo1, 6) & " " & Left(campo2, 5) & "." & Mid(campo2, 6) & " " & Left(campo3, 5) & "." & Mid(campo3, 6) & " " & dv_codigo & " " & fator_valor)
        lista.Add(Calculo_DV11(wcarteira & wnosso))
        Return lista
    End Function

    ''' <summary>
    ''' Nosso número check digit over carteira and nosso número: modulo 11 with weights 2 to 7
    ''' from the right; remainder 0 gives "0", remainder 1 gives "P", any other r gives 11 - r.
    ''' </summary>
    Public Function Calculo_DV11(ByVal numero As String) As String
        Dim soma As Integer = 0
        For i As Integer = 0 To Len(numero) - 1
            soma += Val(Mid(numero, Len(numero) - i, 1)) * (2 + i Mod 6)
        Next
        Dim resto As Integer = soma Mod 11
        If resto = 0 Then Return "0"
        If resto = 1 Then Return "P"
        Return CStr(11 - resto)
    End Function

    ''' <summary>
    ''' Field check digit: weights 2 and 1 from the right, products above 9 reduced by 9.
    ''' </summary>
    Private Function Modulo10(ByVal numero As String) As Integer
        Dim soma As Integer = 0
        For i As Integer = 0 To Len(numero) - 1
            Dim produto As Integer = Val(Mid(numero, Len(numero) - i, 1)) * If(i Mod 2 = 0, 2, 1)
            soma += If(produto > 9, produto - 9, produto)
        Next
        Return (10 - soma Mod 10) Mod 10
    End Function

End Class
