Imports Arrecadacao

''' <summary>
''' The shared money rules: collection bar code and typed line, bank-slip check digits, and (against
''' the SQL Server stand-in) fine, interest, correction and the financial records.
''' </summary>
Public Class MoneyDigitTests

    ' Worked by hand: 8, segment 1 (tributos), value kind 6, 25,50 as 2550 cents on 11 digits,
    ' agreement 0123, due 10/03/2025 as 20250310, nosso número 4567 on 17 digits. The 43 digits without the check digit, weighted 2,1,2,...
    ' from the right with two-digit products reduced by 9, add up to 63: check digit 10 - 3 = 7.
    ' First block 81670000000: from the right 0,0,0,0,0,0,0, 7x1=7, 6x2=12->3, 1x1=1, 8x2=16->7,
    ' sum 18, digit 2. The other blocks add up to 26, 8 and 16: digits 4, 2 and 4.
    <Fact>
    Public Sub CollectionBarCodeAndTypedLineMatchTheHandWorkedExample()
        Dim arrecadacao As New dbArrecadacao
        Dim codigo As String = arrecadacao.GERACODIGODEBARRA("0123", 25.5D, "4567", #3/10/2025#, 1, "S", "Tributos")
        Assert.Equal("81670000000255001232025031000000000000004567", codigo)
        Assert.Equal("81670000000-2 25500123202-4 50310000000-2 00000004567-4", arrecadacao.LinhaDigitavel(codigo))
    End Sub

    ' Value kind 8 switches every check digit to modulo 11 (weights 2 to 9 from the right):
    ' 81800000001 adds up to 1x2 + 8x2 + 1x3 + 8x4 = 53, remainder 9, digit 2.
    <Fact>
    Public Sub TypedLineOfAModulo11CodeUsesModulo11()
        Dim arrecadacao As New dbArrecadacao
        Assert.Equal("81800000001-2 50751234202-3 50310000000-9 00000012345-5", arrecadacao.LinhaDigitavel("81800000001507512342025031000000000000012345"))
    End Sub

    ' Nosso número 000000000123 with the weights 543298765432: 1x4 + 2x3 + 3x2 = 16, remainder 5,
    ' digit 6. Due 10/03/2025 is factor 10016 - 9000 = 1016; value 100,00; carteira 101.
    <Fact>
    Public Sub SantanderRegisteredSlipCarriesCarteira101AndTheNossoNumeroDigit()
        Dim lista As ArrayList = New dbBarra033_240REG().GERARBOLETO("1234", "7654321", "123", 100D, #3/10/2025#)
        Assert.Equal("03392101600000100009765432100000000012360101", lista(0))
        Assert.Equal("03399.76540 32100.000002 00123.601015 2 10160000010000", lista(1))
        Assert.Equal("6", lista(2).ToString)
        Assert.Equal("0000000001236", lista(3))
    End Sub

    ' Carteira 09 and nosso número with weights 2 to 7 from the right: the 9 weighs 7 (63).
    ' ...0002: 63 + 4 = 67, remainder 1, "P". ...0001: 65, remainder 10, 1. ...0010: 66, remainder 0, "0".
    <Fact>
    Public Sub BradescoNossoNumeroDigitIsModulo11Base7WithP()
        Dim bradesco As New dbBarra237SemRegistro
        Assert.Equal("P", bradesco.Calculo_DV11("0900000000002"))
        Assert.Equal("1", bradesco.Calculo_DV11("0900000000001"))
        Assert.Equal("0", bradesco.Calculo_DV11("0900000000010"))
    End Sub

End Class
