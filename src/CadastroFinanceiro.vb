''' <summary>
''' Holds one record's values as auto-implemented properties with no logic of its own, so any
''' validation, computation or persistence happens in the code that fills or reads it; Nullable
''' properties can be left as Nothing to mean unset, while the rest always carry a value, starting
''' at their type's default.
''' </summary>
Public Class CadastroFinanceiro
    Public Property Contribuinte As Integer
    Public Property Sistema As Integer
    Public Property Seqsistema As Long
    Public Property Ano As Integer
    Public Property Mes As Integer
    Public Property Parcela As Integer
    Public Property Cddivida As Integer
    Public Property Cdsubdivida As Integer
    ''' <summary>
    ''' A plain Decimal, so a new instance starts at 0, and a zero here cannot be told apart from a
    ''' value never assigned.
    ''' </summary>
    Public Property Valor As Decimal
    ''' <summary>
    ''' Not nullable: an unassigned Vencimento holds Date's default, midnight of 1 January year 1,
    ''' rather than Nothing.
    ''' </summary>
    Public Property Vencimento As Date
    ''' <summary>
    ''' The Nullable(Of Decimal) amounts keep Nothing distinct from 0; reading .Value while HasValue
    ''' is False throws InvalidOperationException.
    ''' </summary>
    Public Property Valor_pago As Nullable(Of Decimal)
    Public Property Valor_desconto As Nullable(Of Decimal)
    Public Property Valor_juros As Nullable(Of Decimal)
    Public Property Valor_multa As Nullable(Of Decimal)
    Public Property Valor_correcao As Nullable(Of Decimal)
    Public Property Valor_outros As Nullable(Of Decimal)
    Public Property Pagamento As Nullable(Of Date)
    Public Property Data_inscricao_divida As Nullable(Of Date)
    Public Property Livro_numero As Nullable(Of Integer)
    Public Property Livro_folha As Nullable(Of Integer)
    Public Property Data_parcelamento As Nullable(Of Date)
    Public Property Id_banco_baixa As Nullable(Of Integer)
    Public Property Id_usuario_baixa As Nullable(Of Integer)
    Public Property Hora_baixa As Nullable(Of Date)
    Public Property Data_credito As Nullable(Of Date)
    Public Property Tipo_baixa As Nullable(Of Integer)
    Public Property Codigo_movimento As Nullable(Of Integer)
    Public Property Valor_cancelado As Nullable(Of Decimal)
    Public Property Data_cancelamento As Nullable(Of Date)
    Public Property Codigo_isencao_cancelamento As Nullable(Of Integer)
    Public Property Data_inclusao_divida As Nullable(Of Date)
    ''' <summary>
    ''' Like Seqsistema, a non-nullable Long that stays 0 when never assigned.
    ''' </summary>
    Public Property Nossonumero As Long
    Public Property Ano_certidao As Nullable(Of Integer)
    Public Property Numero_certidao As Nullable(Of Integer)
    Public Property Correcao_parcelamento As Nullable(Of Decimal)
    Public Property Multa_parcelamento As Nullable(Of Decimal)
    Public Property Juros_parcelamento As Nullable(Of Decimal)
    Public Property Codigobaixa As Nullable(Of Integer)
    Public Property Valor_sugerido As Nullable(Of Decimal)
    Public Property Cddivida_parc As Nullable(Of Integer)
    Public Property Cdsubdivida_parc As Nullable(Of Integer)
    Public Property Cod_divida As Nullable(Of Long)
    Public Property Tp_par As Nullable(Of Integer)
    Public Property Wcddivida As Nullable(Of Integer)
    Public Property Wcdsubdivida As Nullable(Of Integer)
    Public Property Wcoddivlan As Nullable(Of Long)
    Public Property Matricula_div As Nullable(Of Long)
    Public Property Sistema_div As Nullable(Of Integer)
    Public Property Desconto_parcelamento As Nullable(Of Decimal)
    Public Property Honorario_parcelamento As Nullable(Of Decimal)
    Public Property id As Integer
    ''' <summary>
    ''' Set only by callers; the class does not compute it from the other amounts.
    ''' </summary>
    Public Property valorTotal As Nullable(Of Decimal)
    ''' <summary>
    ''' A String, so it starts as Nothing rather than an empty string.
    ''' </summary>
    Public Property local_pagamento As String

End Class
