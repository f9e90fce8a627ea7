''' <summary>
''' Holds seven string values as read/write properties, each backed by its own private field with no
''' checks or conversion, so whatever is assigned, including Nothing or an empty string, comes back
''' unchanged from the getter.
''' </summary>
Public Class SicredBoletoGet
    ''' <summary>
    ''' Property names keep their exact casing, so renaming one changes the public surface that any
    ''' code referring to it by name relies on.
    ''' </summary>
    Public Property txid() As String
        Get
            Return m_txid
        End Get
        Set(value As String)
            m_txid = value
        End Set
    End Property
    ''' <summary>
    ''' Backing fields stay Nothing until a setter runs, so reading a property that was never
    ''' assigned yields Nothing, not an empty string.
    ''' </summary>
    Private m_txid As String
    Public Property qrCode() As String
        Get
            Return m_qrCode
        End Get
        Set(value As String)
            m_qrCode = value
        End Set
    End Property
    Private m_qrCode As String
    Public Property linhaDigitavel() As String
        Get
            Return m_linhaDigitavel
        End Get
        Set(value As String)
            m_linhaDigitavel = value
        End Set
    End Property
    Private m_linhaDigitavel As String
    Public Property codigoBarras() As String
        Get
            Return m_codigoBarras
        End Get
        Set(value As String)
            m_codigoBarras = value
        End Set
    End Property
    Private m_codigoBarras As String
    Public Property cooperativa() As String
        Get
            Return m_cooperativa
        End Get
        Set(value As String)
            m_cooperativa = value
        End Set
    End Property
    Private m_cooperativa As String
    Public Property posto() As String
        Get
            Return m_posto
        End Get
        Set(value As String)
            m_posto = value
        End Set
    End Property
    Private m_posto As String
    Public Property nossoNumero() As String
        Get
            Return m_nossoNumero
        End Get
        Set(value As String)
            m_nossoNumero = value
        End Set
    End Property
    Private m_nossoNumero As String
End Class
