''' <summary>
''' Links a LivroID to a NotaID; the constructor requires both and sets ID only when a value is
''' passed, otherwise leaving it Nothing.
''' </summary>
Public Class NfsLivroFiscalLog
    Public Property ID As Nullable(Of Integer)
    Public Property LivroID As Integer
    Public Property NotaID As Integer

    Public Sub New(pLivroID As Integer, pNotaID As Integer, Optional pID As Nullable(Of Integer) = Nothing)
        MyBase.New()
        Me.LivroID = pLivroID
        Me.NotaID = pNotaID
        If pID.HasValue Then
            Me.ID = pID
        End If
    End Sub
End Class
