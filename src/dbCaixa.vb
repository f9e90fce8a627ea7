Imports System.Data.SqlClient

''' <summary>
''' The cashier's receipt screen (FrmCaixa): reads the typed line or bar code of a collection slip
''' the program issued (dbArrecadacao: 8, segment, value kind, check digit, value, agreement, due
''' date, 17-digit nosso número) and shows what it pays. The nosso número says the kind: 9 and the
''' DAM number for a DAM, 8 and the notice number with its year's last two digits for a notice,
''' else a debt's own nosso número (a guide).
''' </summary>
Public Class dbCaixa

    Protected objGeral As New dbGeral

    Public Sub Limpar()
        With FrmCaixa
            .TxtCodigoBarra.Text = ""
            For Each txt As TextBox In {.TxtTipo, .TxtNossoNumero, .TxtSistema, .TxtCadastro, .TxtAno, .TxtMes, .TxtParcela, .TxtCodDivida, .TxtSubDivida,
                                        .TxtVencimento, .TxtContribuinte, .TxtReceita, .TxtDivida, .TxtAutenticacao}
                txt.Text = ""
            Next
            For Each txt As TextBox In {.TxtValor, .TxtCorrecao, .TxtMulta, .TxtJuros, .TxtDesconto, .TxtValorCorrigido, .TxtDinheiro, .TxtDevolucao}
                txt.Text = "0,00"
            Next
            .TxtDinheiro.ReadOnly = True
            .PainelConfirma.Visible = False
            .GrupoGeral.Enabled = True
            .LblStatus.Text = "Caixa Liberado"
            .LblUsuario.Text = Format(WkCodUsuario, "00")
        End With
    End Sub

    ''' <summary>
    ''' The 44-digit code of a typed line (48 digits, a check digit after each block of 11) or of
    ''' a read bar code; "" when it is neither or its check digit is wrong.
    ''' </summary>
    Friend Function CodigoDeBarras(ByVal leitura As String) As String
        Dim codigo As String = ""
        For Each c As Char In leitura
            If Char.IsDigit(c) Then codigo &= c
        Next
        If Len(codigo) = 48 Then codigo = Mid(codigo, 1, 11) & Mid(codigo, 13, 11) & Mid(codigo, 25, 11) & Mid(codigo, 37, 11)
        If Len(codigo) <> 44 OrElse Left(codigo, 1) <> "8" Then Return ""
        Dim dv As Integer = New dbArrecadacao().DigitoVerificador(Left(codigo, 3) & Mid(codigo, 5), Mid(codigo, 3, 1))
        If CStr(dv) <> Mid(codigo, 4, 1) Then Return ""
        Return codigo
    End Function

    ''' <summary>
    ''' Shows the slip read at the cashier; "" when it can be received, else the reason.
    ''' </summary>
    Public Function Leitura(ByVal leitura_codigo As String) As String
        Try
            Dim codigo As String = CodigoDeBarras(leitura_codigo)
            If codigo = "" Then Return "Código de barras inválido!"
            Dim nossonumero As String = Mid(codigo, 28, 17)
            Dim ds As New DataSet
            Dim da As SqlDataAdapter
            With FrmCaixa
                If Left(nossonumero, 1) = "9" Then
                    da = New SqlDataAdapter("select tb_dam.id, tb_dam.contribuinte, tb_dam.vencimento_dam as vencimento, tb_dam.valor_sugerido as valor, tb_contribuinte.nome from tb_dam left join tb_contribuinte on tb_dam.contribuinte = tb_contribuinte.codigo where tb_dam.id = @numero", conn)
                    da.SelectCommand.Parameters.Add("@numero", SqlDbType.BigInt).Value = CDbl(Mid(nossonumero, 2))
                    da.Fill(ds)
                    If ds.Tables(0).Rows.Count = 0 Then Return "Erro - DAM não encontrada!"
                    Dim r As DataRow = ds.Tables(0).Rows(0)
                    .TxtTipo.Text = "DAM"
                    .TxtNossoNumero.Text = r("id").ToString
                    .TxtReceita.Text = "DAM " & r("id").ToString
                    Mostrar(r)
                ElseIf Left(nossonumero, 1) = "8" Then
                    Dim exercicio As Integer = 2000 + CInt(Right(nossonumero, 2))
                    Dim numero As Double = CDbl(Mid(nossonumero, 2, 14))
                    da = New SqlDataAdapter("select d.contribuinte, n.vencimento, sum(d.valor_corrigido) as valor, max(c.nome) as nome from tb_notificacao_debitos d inner join tb_notificacao n on d.id_notificacao = n.id left join tb_contribuinte c on d.contribuinte = c.codigo " &
                                            "where n.data_estorno is null and d.notificacao_exercicio = @exercicio and d.notificacao_numero = @numero group by d.contribuinte, n.vencimento", conn)
                    da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                    da.SelectCommand.Parameters.Add("@numero", SqlDbType.BigInt).Value = numero
                    da.Fill(ds)
                    If ds.Tables(0).Rows.Count = 0 Then Return "Erro - Notificação não encontrada!"
                    .TxtTipo.Text = "NOTIF"
                    .TxtNossoNumero.Text = CDbl(nossonumero)
                    .TxtAno.Text = exercicio
                    .TxtCadastro.Text = numero
                    .TxtReceita.Text = "NOTIFICAÇÃO " & numero & "/" & exercicio
                    Mostrar(ds.Tables(0).Rows(0))
                Else
                    da = New SqlDataAdapter("select f.*, f.valor - isnull(f.valor_cancelado, 0) as valor_devido, c.nome, s.descricao from tb_cadastro_financeiro f left join tb_contribuinte c on f.contribuinte = c.codigo left join tb_sistemas s on f.sistema = s.codigo where f.nossonumero = @nossonumero order by f.pagamento", conn)
                    da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = CDbl(nossonumero)
                    da.Fill(ds)
                    If ds.Tables(0).Rows.Count = 0 Then Return "Erro - Nosso Número não encontrado!"
                    Dim r As DataRow = ds.Tables(0).Rows(0)
                    If Not IsDBNull(r("pagamento")) Then Return "Erro - Guia já paga em " & Format(r("pagamento"), "dd/MM/yyyy") & "!"
                    .TxtTipo.Text = "GUIA"
                    .TxtNossoNumero.Text = r("nossonumero").ToString
                    .TxtSistema.Text = r("sistema").ToString
                    .TxtCadastro.Text = r("seqsistema").ToString
                    .TxtAno.Text = r("ano").ToString
                    .TxtMes.Text = r("mes").ToString
                    .TxtParcela.Text = r("parcela").ToString
                    .TxtCodDivida.Text = r("cddivida").ToString
                    .TxtSubDivida.Text = r("cdsubdivida").ToString
                    .TxtReceita.Text = r("descricao").ToString
                    .TxtDivida.Text = If(IsDBNull(r("data_inclusao_divida")), "", Format(r("data_inclusao_divida"), "dd/MM/yyyy"))
                    .TxtVencimento.Text = Format(r("vencimento"), "dd/MM/yyyy")
                    .TxtContribuinte.Text = r("contribuinte").ToString & " - " & r("nome").ToString
                    .TxtValor.Text = FormatNumber(r("valor_devido"), 2)
                End If
            End With
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro na leitura: " & ex.Message
        End Try
    End Function

    Private Sub Mostrar(ByVal r As DataRow)
        FrmCaixa.TxtVencimento.Text = Format(r("vencimento"), "dd/MM/yyyy")
        FrmCaixa.TxtContribuinte.Text = r("contribuinte").ToString & " - " & r("nome").ToString
        FrmCaixa.TxtValor.Text = FormatNumber(r("valor"), 2)
        If FrmCaixa.TxtAno.Text = "" Then FrmCaixa.TxtAno.Text = Year(r("vencimento"))
    End Sub

    ''' <summary>
    ''' What the slip costs on the payment date: after the due date, correction on the value, the
    ''' fine on value plus correction, and interest on that (and on the fine too unless
    ''' WkAcumulaMulta starts with 1); a due date on a weekend paid at most two days later counts
    ''' as paid on time for fine and interest.
    ''' </summary>
    Public Sub CalculaValorSugerido(ByVal vencimento As String, ByVal pagamento As String, ByVal valor As String, ByVal divida As String)
        Dim dVencimento As Date = CDate(vencimento)
        Dim dPagamento As Date = CDate(pagamento)
        Dim dValor As Decimal = CDec(valor)
        Dim correcao, multa, juros As Decimal
        Dim total As Decimal = dValor
        If dPagamento > dVencimento And dValor > 0 Then
            correcao = CDec(objGeral.CalculaCorrecao(dVencimento, dPagamento, dValor))
            Dim dias As Integer = DateDiff(DateInterval.Day, dVencimento, dPagamento)
            If dias <= 2 And (Weekday(dVencimento) = 1 Or Weekday(dVencimento) = 7) Then dias = 0
            multa = CDec(objGeral.CalculaMulta(dVencimento, dPagamento, dValor + correcao, dias, divida, 0, dValor))
            If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                juros = CDec(objGeral.CalculaJuros(dVencimento, dPagamento, dValor + correcao, dias, divida, 0))
            Else
                juros = CDec(objGeral.CalculaJuros(dVencimento, dPagamento, dValor + correcao + multa, dias, divida, 0))
            End If
            total = dValor + correcao + multa + juros
        End If
        FrmCaixa.TxtCorrecao.Text = FormatNumber(correcao, 2)
        FrmCaixa.TxtMulta.Text = FormatNumber(multa, 2)
        FrmCaixa.TxtJuros.Text = FormatNumber(juros, 2)
        FrmCaixa.TxtDesconto.Text = "0,00"
        FrmCaixa.TxtValorCorrigido.Text = FormatNumber(total, 2)
    End Sub

End Class
