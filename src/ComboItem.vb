''' <summary>
''' An entry of a combo box bound by DisplayMember "Text" and ValueMember "Value".
''' </summary>
Public Class ComboItem(Of TText, TValue)
    Public Property Text As TText
    Public Property Value As TValue

    Public Sub New(ByVal text As TText, ByVal value As TValue)
        Me.Text = text
        Me.Value = value
    End Sub

    Public Overrides Function ToString() As String
        Return Text.ToString
    End Function
End Class
