Imports System.Text
Imports System.IO
Imports System.Xml

Public Class Utils

    ''' <summary>
    ''' Maps the prefix SOAP-ENV to the SOAP 1.1 envelope namespace; XPath that uses that prefix on
    ''' this document needs this manager passed in.
    ''' </summary>
    Public Function GetXmlNamespaceManager(ByVal xmlDoc As XmlDocument) As XmlNamespaceManager

        Dim Resultado As New XmlNamespaceManager(xmlDoc.NameTable)
        Resultado.AddNamespace("SOAP-ENV", "http://schemas.xmlsoap.org/soap/envelope/")
        Return Resultado

    End Function

    'Função que adiciona uma máscara que simula moeda na caixa de texto, com  2 casas decimais
    Public Shared Sub TextBoxMoeda(ByRef txt As System.Windows.Forms.TextBox)
        'Variável que vai receber apenas número, que futuramente, vamos inverter..
        Dim Numero As String = String.Empty
        'Variável double que vai receber o número que está no textbox, mas, invertido e em formato de moeda
        Dim Valor As Double = 0

        ' Digits shift in from the right: typing 3 after 0,12 gives 0123, the one leading zero is
        ' dropped to 123, and 123 / 100 shows as 1,23. Both , and . are stripped, since {0:N}
        ' inserts the current culture's separators.
        Try
            'Tirando a pontuação
            Numero = txt.Text.Replace(",", "").Replace(".", "")

            'Se o Textbox estiver em branco o Numero deverá ser 000
            If Numero.Equals("") Then Numero = "000"

            'Preenchendo o número com zeros a esquerda conforme textbox
            Numero = Numero.PadLeft(3, "0")

            'Retirando o primeiro zero, pois, ele será adicionado automaticamente nas centenas..
            'Condição para que apenas o primeiro caracter seja "0".. Se tiver mais de 1.. Ex. "00000000" diminuir apenas o primieiro..
            If Numero.Length() > 3 And Numero.Substring(0, 1) = "0" Then
                'Subtraindo o "0" do número
                Numero = Numero.Substring(1, Numero.Length() - 1)
            End If

            'Fazendo a conversão do Número para Double, aplicando a Virgula para 2 casas e executando a inversão de valores
            Valor = Convert.ToDouble(Numero) / 100

            'Aplicando o resultado no textbox, com a formatação de 2 dígitos
            txt.Text = String.Format("{0:N}", Valor)

            'Posicionando o cursor sempre no fim..
            txt.SelectionStart = txt.Text.Length

        Catch ex As Exception
            ' A non-digit left after stripping makes the conversion throw; the text then stays as
            ' typed.
            MessageBox.Show(ex.Message, "TextBoxMoeda")
        End Try


    End Sub
    'Função que adiciona uma máscara que simula moeda na caixa de texto, com  4 casas decimais
    Public Shared Sub TextBoxMoedaDecimal(ByRef txt As System.Windows.Forms.TextBox)
        'Variável que vai receber apenas número, que futuramente, vamos inverter..
        Dim Numero As String = String.Empty
        'Variável double que vai receber o número que está no textbox, mas, invertido e em formato de moeda
        Dim Valor As Double = 0

        ' Same scheme with 5 kept digits and division by 10000: typing 7 after 0,0012 gives
        ' 000127, then 00127, then 0,0127.
        Try
            'Tirando a pontuação
            Numero = txt.Text.Replace(",", "").Replace(".", "")

            'Se o Textbox estiver em branco o Numero deverá ser 00000
            If Numero.Equals("") Then Numero = "00000"

            'Preenchendo o número com zeros a esquerda conforme textbox
            Numero = Numero.PadLeft(5, "0")

            'Retirando o primeiro zero, pois, ele será adicionado automaticamente nas centenas..
            'Condição para que apenas o primeiro caracter seja "0".. Se tiver mais de 1.. Ex. "00000000" diminuir apenas o primieiro..
            If Numero.Length() > 5 And Numero.Substring(0, 1) = "0" Then
                'Subtraindo o "0" do número
                Numero = Numero.Substring(1, Numero.Length() - 1)
            End If

            'Fazendo a conversão do Número para Double, aplicando a Virgula para 4 casas e executando a inversão de valores
            Valor = CDbl(Numero) / 10000

            'Aplicando o resultado no textbox, com a formatação de 4 dígitos
            txt.Text = String.Format("{0:N4}", Valor)

            'Posicionando o cursor sempre no fim..
            txt.SelectionStart = txt.Text.Length

        Catch ex As Exception
            MessageBox.Show(ex.Message, "TextBoxMoeda")
        End Try


    End Sub

    'Função que adiciona uma máscara que simula moeda na caixa de texto, com  6 casas decimais
    Public Shared Sub TextBoxMoeda6(ByRef txt As System.Windows.Forms.TextBox)
        'Variável que vai receber apenas número, que futuramente, vamos inverter..
        Dim Numero As String = String.Empty
        'Variável double que vai receber o número que está no textbox, mas, invertido e em formato de moeda
        Dim Valor As Double = 0

        Try
            'Tirando a pontuação
            Numero = txt.Text.Replace(",", "").Replace(".", "")

            'Se o Textbox estiver em branco o Numero deverá ser 0000000
            If Numero.Equals("") Then Numero = "0000000"

            'Preenchendo o número com zeros a esquerda conforme textbox
            Numero = Numero.PadLeft(7, "0")

            'Retirando o primeiro zero, pois, ele será adicionado automaticamente nas centenas..
            'Condição para que apenas o primeiro caracter seja "0".. Se tiver mais de 1.. Ex. "00000000" diminuir apenas o primieiro..
            If Numero.Length() > 7 And Numero.Substring(0, 1) = "0" Then
                'Subtraindo o "0" do número
                Numero = Numero.Substring(1, Numero.Length() - 1)
            End If

            'Fazendo a conversão do Número para Double, aplicando a Virgula para 6 casas e executando a inversão de valores
            Valor = CDbl(Numero) / 1000000

            'Aplicando o resultado no textbox, com a formatação de 6 dígitos
            txt.Text = String.Format("{0:N6}", Valor)

            'Posicionando o cursor sempre no fim..
            txt.SelectionStart = txt.Text.Length

        Catch ex As Exception
            MessageBox.Show(ex.Message, "TextBoxMoeda")
        End Try

    End Sub

    ''' <summary>
    ''' Needs exactly 14 digits without punctuation. Example 11222333000181: first sum 102,
    ''' remainder 3, check digit 11 - 3 = 8; second sum over 13 digits 120, remainder 10, check
    ''' digit 1.
    ''' </summary>
    Public Function ValidaCNPJ(ByVal CGC As String) As Boolean

        Try

            Dim CNPJ As Object
            Dim ww(14) As Object

            CNPJ = CGC

            If Len(CNPJ) <> 14 Then
                Return False
            End If

            ' Repeated-digit strings are rejected up front; all zeros would otherwise satisfy both
            ' check digits.
            Select Case CNPJ

                Case "00000000000000"
                    Return False

                Case "11111111111111"
                    Return False

                Case "22222222222222"
                    Return False

                Case "33333333333333"
                    Return False

                Case "44444444444444"
                    Return False

                Case "55555555555555"
                    Return False

                Case "66666666666666"
                    Return False

                Case "77777777777777"
                    Return False

                Case "88888888888888"
                    Return False

                Case "99999999999999"
                    Return False

                Case Else

                    ww(1) = CInt(Mid(CNPJ, 1, 1))
                    ww(2) = CInt(Mid(CNPJ, 2, 1))
                    ww(3) = CInt(Mid(CNPJ, 3, 1))
                    ww(4) = CInt(Mid(CNPJ, 4, 1))
                    ww(5) = CInt(Mid(CNPJ, 5, 1))
                    ww(6) = CInt(Mid(CNPJ, 6, 1))
                    ww(7) = CInt(Mid(CNPJ, 7, 1))
                    ww(8) = CInt(Mid(CNPJ, 8, 1))
                    ww(9) = CInt(Mid(CNPJ, 9, 1))
                    ww(10) = CInt(Mid(CNPJ, 10, 1))
                    ww(11) = CInt(Mid(CNPJ, 11, 1))
                    ww(12) = CInt(Mid(CNPJ, 12, 1))
                    ww(13) = CInt(Mid(CNPJ, 13, 1))
                    ww(14) = CInt(Mid(CNPJ, 14, 1))

                    Dim dig As Object
                    Dim dig1 As Object
                    Dim dig2 As Object

                    dig = (ww(1) * 5 + ww(2) * 4 + ww(3) * 3 + ww(4) * 2 + ww(5) * 9 + ww(6) * 8 + ww(7) * 7 + ww(8) * 6 + ww(9) * 5 + ww(10) * 4 + ww(11) * 3 + ww(12) * 2)
                    ' Remainder mod 11; a remainder of 0 or 1 gives check digit 0, otherwise 11
                    ' minus it.
                    dig = dig - 11 * (Int(dig / 11))

                    If (dig = 0 Or dig = 1) Then
                        dig1 = 0
                    Else
                        dig1 = 11 - dig
                    End If

                    ' The second sum includes the first check digit, so it runs only after that
                    ' digit matched.
                    If dig1 = ww(13) Then

                        dig = (ww(1) * 6 + ww(2) * 5 + ww(3) * 4 + ww(4) * 3 + ww(5) * 2 + ww(6) * 9 + ww(7) * 8 + ww(8) * 7 + ww(9) * 6 + ww(10) * 5 + ww(11) * 4 + ww(12) * 3 + ww(13) * 2)
                        dig = dig - 11 * (Int(dig / 11))

                        If (dig = 0 Or dig = 1) Then
                            dig2 = 0
                        Else
                            dig2 = 11 - dig
                        End If

                        If dig2 = ww(14) Then
                            Return True
                        Else
                            Return False
                        End If

                    Else
                        Return False
                    End If

            End Select

        Catch ex As Exception
            ' Non-digit characters make CInt throw and end here as False.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only surrounding spaces are removed, so punctuated input fails the 11-character test. Any
    ''' string of one repeated digit satisfies the check digits, hence the explicit list.
    ''' </summary>
    Public Function ValidaCPF(ByVal CPF As String) As Boolean
        Dim NumerosCPFsInvalidos As String() = {"00000000000", "11111111111", "22222222222", "33333333333", "44444444444", "55555555555", "66666666666", "77777777777", "88888888888", "99999999999"}
        Dim Indice As Integer, Index As Integer, Digito1 As Integer, Digito2 As Integer

        '-- Removendo espaços em branco...
        CPF = CPF.Trim

        '-- Testando a lista de CPFs inválidos (pré utilizados)
        For Indice = 0 To NumerosCPFsInvalidos.Length - 1
            If CPF.Length <> 11 Or NumerosCPFsInvalidos(Indice).Equals(CPF) Then
                Return False
            End If
        Next

        ' Pass 0 weights 9 digits 10 down to 2 and checks digit 10; pass 1 weights 10 digits 11
        ' down to 2 and checks digit 11. Example 11144477735: sums 162 and 204, check digits 3 and
        ' 5.
        For Index = 0 To 1
            Digito1 = 0

            For Indice = 0 To 8 + Index
                ' Val reads a non-digit as 0 rather than throwing.
                Digito1 += Val(CPF.Substring(Indice, 1)) * (10 + Index - Indice)
            Next

            Digito2 = 11 - (Digito1 - Int(Digito1 / 11) * 11)

            If Digito2 = 10 Or Digito2 = 11 Then
                Digito2 = 0
            End If

            If Digito2 <> Val(CPF.Substring(9 + Index, 1)) Then
                Return False
            End If
        Next

        'Se validou é válido'
        Return True

    End Function

    ''' <summary>
    ''' Characters outside ASCII come back as '?'. Empty text gives an empty string.
    ''' </summary>
    Public Function RemoveUnicode(ByVal texto As String) As String
        Dim ByteText() As Byte
        Dim ConvertedByteText() As Byte
        Dim encAsc As Encoding
        Dim encUni As Encoding
        Dim charCount As Integer
        Dim ResultConvert() As Char
        Dim ResultText As String

        encAsc = System.Text.Encoding.ASCII
        encUni = System.Text.Encoding.Unicode

        ByteText = encUni.GetBytes(texto)
        ConvertedByteText = Encoding.Convert(encUni, encAsc, ByteText)
        charCount = encAsc.GetCharCount(ConvertedByteText, 0, ConvertedByteText.Length)
        ReDim ResultConvert(charCount - 1)

        encAsc.GetChars(ConvertedByteText, 0, ConvertedByteText.Length, ResultConvert, 0)
        ResultText = New String(ResultConvert)

        Return ResultText
    End Function

    Public Function RemoveAcentos(ByVal texto As String) As String

        ' chars and subs pair up by position, so both must keep equal length and order; the
        ' symbols at either end map to spaces.
        Dim chars As String = "&-ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿº.,():/\"
        Dim subs As String = "  SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy        "

        For i As Integer = 0 To chars.Length - 1
            texto = Replace(texto, chars(i), subs(i))
        Next

        Return texto
    End Function

    Public Function ConverteByteParaImagem(ByVal valor As Object) As Image
        Dim Result As Image = Nothing
        Try
            ' Nothing, a value that is not a Byte array, or unreadable image data all end in the
            ' Catch as Nothing.
            If Not valor Is DBNull.Value Then
                Dim byteArray As Byte() = DirectCast(valor, Byte())
                ' The stream stays open because GDI+ reads from it while the returned Image is in
                ' use.
                Dim stmBLOBData As New MemoryStream(byteArray)
                Result = Image.FromStream(stmBLOBData)
            End If

        Catch
            Result = Nothing
        End Try
        Return Result
    End Function

    Public Function ClearString(ByVal text As String) As String
        Dim chars As String = ".-,/_()[] "
        Dim subs As String = ""

        For i As Integer = 0 To chars.Length - 1
            text = text.Replace(chars(i).ToString, subs)
        Next

        Return text
    End Function

    ''' <summary>
    ''' Leading zeros survive the trip through UInt64 via the zero placeholders: 01234567890 becomes
    ''' 012.345.678-90. Other lengths, or a non-digit, return the input unchanged behind the
    ''' optional label.
    ''' </summary>
    Public Function FormatarCPFCNPJ(ByVal cpfcnpj As String, Optional colocaDescricao As Boolean = False) As String
        Dim Result As String
        Try
            Dim data As String = ClearString(cpfcnpj)
            If data.Length = 14 Then '- CNPJ
                ' Backslashes make . / and - literal instead of format symbols.
                Result = If(colocaDescricao, "CNPJ: ", "") & Convert.ToUInt64(data).ToString("00\.000\.000\/0000\-00")
            ElseIf data.Length = 11 Then '-- CPF
                Result = If(colocaDescricao, "CPF: ", "") & Convert.ToUInt64(data).ToString("000\.000\.000\-00")
            Else
                Result = If(colocaDescricao, "CPF/CNPJ: ", "") & cpfcnpj
            End If
        Catch
            Result = If(colocaDescricao, "CPF/CNPJ: ", "") & cpfcnpj
        End Try
        Return Result
    End Function

    Public Function FormatarTelefone(ByVal telefone As String) As String
        Dim Result As String
        Try
            Dim data As String = ClearString(telefone)
            ' 11987654321 gives 11 98765-4321; 9 digits are left-padded, so 987654321 gives 00
            ' 98765-4321.
            If data.Length = 9 OrElse data.Length = 11 Then
                Result = Convert.ToUInt64(data).ToString("00\ 00000\-0000")
            ElseIf data.Length = 8 OrElse data.Length = 10 Then
                Result = Convert.ToUInt64(data).ToString("00\ 0000\-0000")
            Else
                Result = telefone
            End If
        Catch
            Result = telefone
        End Try
        Return Result
    End Function

End Class
