' Checks that applying CadSis.Crypt twice to a text returns the original text.
Imports Arrecadacao

Public Class CadSisTests
    <Fact>
    Public Sub CryptIsItsOwnInverse()
        Assert.Equal("sa", CadSis.Crypt(CadSis.Crypt("sa")))
    End Sub
End Class
