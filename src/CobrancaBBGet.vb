''' <summary>
''' Wraps a nested QR code object; qrCode stays Nothing until assigned.
''' </summary>
Public Class CobrancaBBGet
    Public Property qrCode As QRCodeGet
End Class

Public Class QRCodeGet
    Public Property url As String
    Public Property txId As String
    Public Property emv As String
End Class
