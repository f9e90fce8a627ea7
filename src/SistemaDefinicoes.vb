''' <summary>
''' Status codes. Todas is set apart at 99, and Estornado implicitly takes 2.
''' </summary>
Public Enum StatusNFSe
    Emitida = 0
    Cancelada = 1
    Substituida = 2
    Faturada = 3
    Todas = 99
End Enum

Public Enum SituacaoLivroFiscal
    Emitido = 1
    Estornado
End Enum
