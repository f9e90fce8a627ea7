Module ValidaTextBox

    'Aceita apenas números e o Backspace; qualquer outra tecla volta como 0
    Public Function SoNumeros(ByVal KeyAscii As Short) As Short
        If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 Then
            Return 0
        End If
        Return KeyAscii
    End Function

    'Aceita apenas os operadores de cálculo (+ - * /) e o Backspace
    Public Function SoOperadores(ByVal KeyAscii As Short) As Short
        If InStr("+-*/", ChrW(KeyAscii)) = 0 And KeyAscii <> 8 Then
            Return 0
        End If
        Return KeyAscii
    End Function

    'Formata a data (dd/mm/aaaa) enquanto é digitada: põe a barra depois do dia e do mês
    Public Sub ToDate(ByVal txt As TextBox, ByVal KeyAscii As Short)
        If KeyAscii = 0 Or KeyAscii = 8 Then Exit Sub
        If txt.TextLength = 2 Or txt.TextLength = 5 Then
            txt.Text = txt.Text & "/"
            txt.SelectionStart = txt.TextLength
        End If
    End Sub

End Module
