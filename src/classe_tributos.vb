''' <summary>
''' Holds one record of thirteen values: an Integer tributo code and twelve Decimal amounts. The
''' constructor fills them all at once, and matching properties then read or overwrite each one by
''' passing it straight to or from its private field. The Decimal amounts split into seven plain
''' ones and a parallel group of five suffixed _parcelamento, while valor and outros have no such
''' counterpart. No member checks, rounds or derives anything, so any total or balance must be
''' computed by the caller.
''' </summary>
Public Class classe_tributos
    Private _tributo As Integer
    Private _valor As Decimal
    Private _correcao As Decimal
    Private _multa As Decimal
    Private _juros As Decimal
    Private _desconto As Decimal
    Private _outros As Decimal
    Private _honorario As Decimal
    ''' <summary>
    ''' The five _parcelamento fields mirror correcao, multa, juros, honorario and desconto, but in
    ''' a different order from the plain group, where desconto comes before honorario.
    ''' </summary>
    Private _correcao_parcelamento As Decimal
    Private _multa_parcelamento As Decimal
    Private _juros_parcelamento As Decimal
    Private _honorario_parcelamento As Decimal
    Private _desconto_parcelamento As Decimal

    ''' <summary>
    ''' Every argument is required, and all twelve amounts share the Decimal type, so arguments
    ''' passed in the wrong position still compile. Watch the order change: desconto precedes
    ''' honorario in the plain group but follows honorario_parcelamento in the second group.
    ''' Negative or zero amounts are stored as given.
    ''' </summary>
    Public Sub New(ByVal tributo As Integer, ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal desconto As Decimal, ByVal outros As Decimal, ByVal honorario As Decimal, ByVal correcao_parcelamento As Decimal, ByVal multa_parcelamento As Decimal, ByVal juros_parcelamento As Decimal, ByVal honorario_parcelamento As Decimal, ByVal desconto_parcelamento As Decimal)
        _tributo = tributo
        _valor = valor
        _correcao = correcao
        _multa = multa
        _juros = juros
        _desconto = desconto
        _outros = outros
        _honorario = honorario
        _correcao_parcelamento = correcao_parcelamento
        _multa_parcelamento = multa_parcelamento
        _juros_parcelamento = juros_parcelamento
        _honorario_parcelamento = honorario_parcelamento
        _desconto_parcelamento = desconto_parcelamento
    End Sub

    ''' <summary>
    ''' This setter, like every setter below, replaces its field without validation, so a record
    ''' stays mutable after construction.
    ''' </summary>
    Public Property tributo As Integer
        Get
            Return _tributo
        End Get
        Set(ByVal value As Integer)
            _tributo = value
        End Set
    End Property

    Public Property valor As Decimal
        Get
            Return _valor
        End Get
        Set(ByVal value As Decimal)
            _valor = value
        End Set
    End Property

    Public Property correcao As Decimal
        Get
            Return _correcao
        End Get
        Set(ByVal value As Decimal)
            _correcao = value
        End Set
    End Property

    Public Property multa As Decimal
        Get
            Return _multa
        End Get
        Set(ByVal value As Decimal)
            _multa = value
        End Set
    End Property

    Public Property juros As Decimal
        Get
            Return _juros
        End Get
        Set(ByVal value As Decimal)
            _juros = value
        End Set
    End Property

    Public Property desconto As Decimal
        Get
            Return _desconto
        End Get
        Set(ByVal value As Decimal)
            _desconto = value
        End Set
    End Property

    Public Property outros As Decimal
        Get
            Return _outros
        End Get
        Set(ByVal value As Decimal)
            _outros = value
        End Set
    End Property

    Public Property honorario As Decimal
        Get
            Return _honorario
        End Get
        Set(ByVal value As Decimal)
            _honorario = value
        End Set
    End Property

    ''' <summary>
    ''' The _parcelamento properties are independent of their plain counterparts, so setting
    ''' correcao leaves correcao_parcelamento unchanged.
    ''' </summary>
    Public Property correcao_parcelamento As Decimal
        Get
            Return _correcao_parcelamento
        End Get
        Set(ByVal value As Decimal)
            _correcao_parcelamento = value
        End Set
    End Property

    Public Property multa_parcelamento As Decimal
        Get
            Return _multa_parcelamento
        End Get
        Set(ByVal value As Decimal)
            _multa_parcelamento = value
        End Set
    End Property

    Public Property juros_parcelamento As Decimal
        Get
            Return _juros_parcelamento
        End Get
        Set(ByVal value As Decimal)
            _juros_parcelamento = value
        End Set
    End Property

    Public Property honorario_parcelamento As Decimal
        Get
            Return _honorario_parcelamento
        End Get
        Set(ByVal value As Decimal)
            _honorario_parcelamento = value
        End Set
    End Property

    ''' <summary>
    ''' Last of the five parallel amounts, matching the final constructor parameter.
    ''' </summary>
    Public Property desconto_parcelamento As Decimal
        Get
            Return _desconto_parcelamento
        End Get
        Set(ByVal value As Decimal)
            _desconto_parcelamento = value
        End Set
    End Property

End Class
