' Settles a tax notice paid at a bank. Importar clears the form, loads the bank list, looks the
' notice up by exercício and number, checks the paid amount against the notice total and then
' hands off to BaixaDam. BaixaDam walks the notice's detail debits. It writes a payment through
' dbGeral for each debit that exists in tb_cadastro_financeiro and is still unpaid, and it logs
' every other debit to tb_importa_naoimportado through nao_importado. FrmBaixaNotificacao acts as
' shared state: BuscaDam writes the notice total into TxtValorPago and Importar reads it back, so
' BuscaDam must run after Limpar and before that check. Every query here goes through the
' connection conn.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient

Public Class dbBaixaNotificacao

    ''' <summary>
    ''' Created in the constructor; BaixaDam uses it to write the financial payment and then the
    ''' payment sequence record.
    ''' </summary>
    Protected objGeral As dbGeral

    Sub New()
        objGeral = New dbGeral
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the notice is not found, a descriptive error text when the amounts
    ''' differ, and otherwise whatever BaixaDam returns ("" or "Erro"). With no As clause the result
    ''' type is Object.
    ''' </summary>
    Public Function Importar(ByVal id_header As Double,
                             ByVal id_detalhes As Double,
                             ByVal exercicio As Integer,
                             ByVal notificacao As Double,
                             ByVal pagamento As Date,
                             ByVal credito As Date,
                             ByVal valor_pago As Decimal,
                             ByVal banco As String)

        ' The bank combo is reloaded and every field is reset first, so values from a previous
        ' notice cannot reach the amount check below; Limpar leaves TxtValorPago at "0,00".
        AlimentaBanco()
        Limpar()

        ' BuscaDam fills TxtValorPago, TxtVencimento and TxtContribuinte as a side effect. A
        ' notice with no row, or with only reversed entries (data_estorno set), makes Rows(0)
        ' throw inside BuscaDam, which comes back as "Erro".
        If BuscaDam(exercicio, notificacao) = "Erro" Then
            MsgBox("Número Notificação inválida!")
            Return "Erro"
        End If
        ' Compares the total that BuscaDam just wrote with the bank's amount; CDec parses the text
        ' with the current culture, like the "0,00" default. Example: a notice total of 150.00
        ' with valor_pago 150.00 passes, while 149.99 is rejected. If the total was null, the box
        ' still holds "0,00", so any nonzero payment is rejected.
        If CDec(FrmBaixaNotificacao.TxtValorPago.Text) <> valor_pago Then
            MsgBox("Notificacao: " & exercicio & "/" & notificacao & " com valor diferente do pagamento!")
            Return "Erro - Valor Pago Diferente da Notificação Gerada"
        End If
        Dim ret As String = ""
        Dim contbaixados As Integer = 0

        ' banco must hold numeric text, because BaixaDam takes an Integer and the conversion here
        ' is implicit, outside any Try.
        ret = BaixaDam(id_header,
                         id_detalhes,
                         exercicio,
                         notificacao,
                         banco,
                         pagamento,
                         credito)
        Return ret
    End Function

    ''' <summary>
    ''' Resets every notice field; both date pickers go back to the current date and time.
    ''' </summary>
    Public Sub Limpar()
        FrmBaixaNotificacao.CmbBanco.SelectedValue = -1
        FrmBaixaNotificacao.TxtNotificacao.Text = ""
        FrmBaixaNotificacao.TxtPagamento.Value = Now()
        FrmBaixaNotificacao.TxtDataCredito.Value = Now()
        FrmBaixaNotificacao.TxtExercicio.Text = ""
        FrmBaixaNotificacao.TxtNotificacao.Text = ""
        FrmBaixaNotificacao.TxtContribuinte.Text = ""
        FrmBaixaNotificacao.TxtValorPago.Text = "0,00"
        FrmBaixaNotificacao.TxtVencimento.Text = ""
    End Sub
    Public Sub AlimentaBanco()
        Try
            ' Each bank is shown as code - agency - description, with id as its value. Fill opens
            ' and closes conn itself when conn is closed. Any load error is swallowed and leaves
            ' the combo as it was.
            Dim da As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmBaixaNotificacao.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmBaixaNotificacao.CmbBanco.DisplayMember = "nomeadd"
            FrmBaixaNotificacao.CmbBanco.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sums valor_corrigido over the notice's debit lines on non-reversed notices, grouped by
    ''' contribuinte and due date; only the first row returned is used. Returns "" on success and
    ''' "Erro" on any exception, including when no row matches.
    ''' </summary>
    Public Function BuscaDam(ByVal exercicio As Integer, ByVal notificacao As Double)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("SELECT " & _
                                         "tb_notificacao_debitos.notificacao_exercicio," & _
                                         "tb_notificacao_debitos.notificacao_numero," & _
                                         "tb_notificacao_debitos.contribuinte," & _
                                         "tb_notificacao.vencimento," & _
                                         "sum(tb_notificacao_debitos.valor_corrigido) as total " & _
                                         "FROM tb_notificacao_debitos " & _
                                         "INNER JOIN tb_notificacao ON tb_notificacao_debitos.id_notificacao = tb_notificacao.id " & _
                                         "where tb_notificacao.data_estorno is null and " & _
                                         "tb_notificacao_debitos.notificacao_exercicio=@exercicio and tb_notificacao_debitos.notificacao_numero=@notificacao " & _
                                         " group by tb_notificacao_debitos.notificacao_exercicio,tb_notificacao_debitos.notificacao_numero,tb_notificacao_debitos.contribuinte,tb_notificacao.vencimento", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@notificacao", SqlDbType.BigInt).Value = notificacao
            da.Fill(ds)
            Dim Dam As DataRow
            Dam = ds.Tables(0).Rows(0)
            If Not IsDBNull(Dam("total")) Then
                FrmBaixaNotificacao.TxtValorPago.Text = Dam("total").ToString
            End If
            If Not IsDBNull(Dam("vencimento")) Then
                ' Mid keeps the first 10 characters of the date text, dropping any time part that
                ' follows.
                FrmBaixaNotificacao.TxtVencimento.Text = Mid(Dam("vencimento").ToString, 1, 10)
            End If

            If Not IsDBNull(Dam("contribuinte")) Then
                ' CInt throws if contribuinte is not numeric, which turns the whole lookup into
                ' "Erro". A contribuinte missing from the register only puts a note in the box;
                ' the notice still counts as found.
                If BuscaContribuinte(CInt(Dam("contribuinte"))) = "Erro" Then
                    FrmBaixaNotificacao.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                End If
            End If
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes the name of the contribuinte whose codigo matches into TxtContribuinte. Returns
    ''' "Erro" when no row exists, because Rows(0) throws, or when the query fails. A null nome
    ''' leaves the box unchanged.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim Contri As DataRow
            Contri = ds.Tables(0).Rows(0)
            If Not IsDBNull(Contri("nome")) Then
                FrmBaixaNotificacao.TxtContribuinte.Text = Contri("nome").ToString
            End If

            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Each detail row ends in one of three ways: the payment is written, the row is logged as not
    ''' imported without marking failure, or the row is logged after a failed write and marks
    ''' failure. Returns "" or "Erro".
    ''' </summary>
    Public Function BaixaDam(ByVal id_header As Double,
                             ByVal id_detalhes As Double,
                             ByVal exercicio As Integer,
                             ByVal notificacao As Double,
                             ByVal banco As Integer,
                             ByVal pagamento As Date,
                             ByVal credito As Date)

        Try
            Dim contribuinte As Integer = 0
            Dim sistema As Integer = 0
            Dim seqsistema As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0
            Dim valor As Decimal = 0
            Dim valor_sugerido As Decimal = 0
            Dim correcao As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0

            Dim ret As String = ""
            Dim pagou As Integer = 0
            Dim falhou As Boolean = False


            Dim ds As New DataSet
            ' Selects every detail row of the notice whose header is not reversed, ordered by
            ' contribuinte and then the debit key.
            Dim da As New SqlDataAdapter("Select tb_notificacao_debitos_det.* from tb_notificacao_debitos_det " & _
                                         "inner JOIN tb_notificacao on tb_notificacao_debitos_det.id_notificacao = tb_notificacao.id " & _
                                         "where ano_notificacao = @exercicio and " & _
                                         "numero_notificacao=@notificacao and " & _
                                         "tb_notificacao.data_estorno is null " & _
                                         "order by contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@notificacao", SqlDbType.BigInt).Value = notificacao
            da.Fill(ds)

            For Each Dam As DataRow In ds.Tables(0).Rows()
                ' Each field goes through ToString and an implicit conversion that follows the
                ' current culture. A DBNull becomes an empty string and the conversion throws; the
                ' outer Catch then returns "Erro" and stops the loop, while writes already made
                ' for earlier rows stay in place.
                contribuinte = Dam("contribuinte").ToString
                sistema = Dam("Sistema").ToString
                seqsistema = Dam("SeqSistema").ToString
                ano = Dam("Ano").ToString
                mes = Dam("Mes").ToString
                parcela = Dam("Parcela").ToString
                cddivida = Dam("CdDivida").ToString
                cdsubdivida = Dam("CdSubDivida").ToString
                valor = Dam("valor").ToString
                valor_sugerido = Dam("valor_sugerido").ToString
                correcao = Dam("correcao").ToString
                multa = Dam("multa").ToString
                juros = Dam("juros").ToString

                ' A count of zero means the debit is not in tb_cadastro_financeiro, so it is
                ' logged as not imported.
                pagou = VerificaDebito(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
                If pagou > 0 Then
                    pagou = 0
                    ' Counts the same debit with a pagamento date set; zero means it is still
                    ' open, so the payment is written.
                    pagou = VerificaPagamentoDebito(pagamento, banco, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)

                    If pagou = 0 Then
                        ' Pays valor_sugerido with the row's juros, multa and correcao, plus the
                        ' bank, the user WkCodUsuario, the credit date and the row's vencimento as
                        ' due date. An empty return string means success.
                        ret = objGeral.GravarPagamentoFinanceiro(sistema,
                                            seqsistema,
                                            ano,
                                            mes,
                                            parcela,
                                            cddivida,
                                            cdsubdivida,
                                            valor_sugerido,
                                            0,
                                           juros,
                                           multa,
                                           correcao,
                                            0,
                                           pagamento,
                                            banco,
                                           WkCodUsuario,
                                           credito,
                                           valor_sugerido,
                                           2,
                                           CDate(Dam("vencimento").ToString),
                                           0,
                                          contribuinte,
                                           "",
                                           0)
                        If ret = "" Then
                            ' Runs only after the financial write returned "", so a failed first
                            ' write never produces a sequence record.
                            ret = objGeral.GravaPagamentoSeq(
                                                sistema,
                                                seqsistema,
                                                ano,
                                                mes,
                                                parcela,
                                                cddivida,
                                                cdsubdivida,
                                                valor,
                                            valor_sugerido,
                                            0,
                                           juros,
                                           multa,
                                           correcao,
                                           0,
                                           pagamento,
                                           0)
                        End If
                        ' A non-empty return from either write marks the batch as failed and logs
                        ' the debit, but the loop still goes on with the next row.
                        If ret <> "" Then
                            falhou = True
                            nao_importado(id_header, id_detalhes, sistema,
                                          seqsistema,
                                          ano,
                                          mes,
                                          parcela,
                                          cddivida,
                                          cdsubdivida,
                                          valor,
                                          valor_sugerido,
                                          pagamento)
                        End If
                    Else
                        ' The debit already has a payment, so it is logged as not imported without
                        ' setting falhou.
                        nao_importado(id_header, id_detalhes, sistema,
                                      seqsistema,
                                      ano,
                                      mes,
                                      parcela,
                                      cddivida,
                                      cdsubdivida,
                                      valor,
                                      valor_sugerido,
                                      pagamento)
                    End If
                Else
                    ' The debit was not found, so it is logged without setting falhou.
                    nao_importado(id_header, id_detalhes, sistema,
                                      seqsistema,
                                      ano,
                                      mes,
                                      parcela,
                                      cddivida,
                                      cdsubdivida,
                                      valor,
                                      valor_sugerido,
                                       pagamento)
                End If

            Next

            ' "" is returned even when every row was logged as not imported, or when the notice
            ' had no detail rows. "Erro" is returned when a write returned an error text.
            If falhou Then Return "Erro"
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row into tb_importa_naoimportado that ties the debit to the import header and
    ''' detail ids. valor_pago is stored both as valor_pago and as valor_naoimportado, and BaixaDam
    ''' passes valor_sugerido for it. An insert error is not caught here and reaches BaixaDam's
    ''' Catch.
    ''' </summary>
    Public Sub nao_importado(ByVal id_header As Double,
                              ByVal id_detalhes As Double,
                             ByVal sistema As Integer,
                                      ByVal seqsistema As Double,
                                      ByVal ano As Integer,
                                      ByVal mes As Integer,
                                      ByVal parcela As Integer,
                                      ByVal cddivida As Integer,
                                      ByVal cdsubdivida As Integer,
                                      ByVal valor As Decimal,
                                      ByVal valor_pago As Decimal,
                                      ByVal pagamento As Date)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "INSERT INTO tb_importa_naoimportado " & _
                                     "(id_header," & _
                                     "id_detalhes," & _
                                     "sistema," & _
                                     "seqsistema," & _
                                     "ano," & _
                                     "mes," & _
                                     "parcela," & _
                                     "cddivida," & _
                                     "cdsubdivida," & _
                                     "valor," & _
                                     "valor_pago," & _
                                     "pagamento," & _
                                     "valor_naoimportado) VALUES (@id_header," & _
                                                                  "@id_detalhes," & _
                                                                 "@sistema," & _
                                                                 "@seqsistema," & _
                                                                 "@ano," & _
                                                                 "@mes," & _
                                                                 "@parcela," & _
                                                                 "@cddivida," & _
                                                                 "@cdsubdivida," & _
                                                                 "@valor," & _
                                                                 "@valor_pago," & _
                                                                 "@pagamento," & _
                                                                 "@valor_naoimportado)"
        cmd.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        cmd.Parameters.Add("@id_detalhes", SqlDbType.BigInt).Value = id_detalhes
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        cmd.Parameters.Add("@valor_naoimportado", SqlDbType.Decimal).Value = valor_pago

        ' Opens conn only if it is closed and closes it after the insert, so conn is left closed
        ' for the next query.
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Counts the notice's detail rows whose financial entry already has a pagamento date; 0 means
    ''' none of them is paid. Unlike the per-debit checks, this join also requires contribuinte to
    ''' match.
    ''' </summary>
    Function VerificaPagamento(ByVal exercicio As Integer, ByVal notificacao As Double)
        Dim cmd As New SqlCommand("", conn)

        cmd.CommandText = "select count(*) from tb_notificacao_debitos_det as dam " & _
                              "inner join tb_cadastro_financeiro as finan on dam.contribuinte = finan.contribuinte and dam.sistema = finan.sistema and dam.seqsistema = finan.seqsistema and " & _
                              "dam.ano = finan.ano and dam.mes = finan.mes and dam.parcela = finan.parcela and dam.cddivida = finan.cddivida and dam.cdsubdivida = finan.cdsubdivida " & _
                              "where dam.ano_notificacao = @exercicio and dam.numero_notificacao = @notificacao and not finan.pagamento is null"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@notificacao", SqlDbType.BigInt).Value = notificacao
        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        ' ExecuteScalar returns an Object that is converted to Integer implicitly.
        Dim Buscou As Integer = cmd.ExecuteScalar()
        conn.Close()

        Return Buscou
    End Function
    ''' <summary>
    ''' Counts tb_cadastro_financeiro rows for the debit key (sistema, seqsistema, ano, mes,
    ''' parcela, cddivida, cdsubdivida) that have a pagamento date; the WHERE clause filters only on
    ''' that key and the payment date.
    ''' </summary>
    Function VerificaPagamentoDebito(ByVal pagamento As Date,
                                     ByVal banco As Integer,
                                     ByVal sistema As Integer,
                                     ByVal seqsistema As Double,
                                     ByVal ano As Integer,
                                     ByVal mes As Integer,
                                     ByVal parcela As Integer,
                                     ByVal cddivida As Integer,
                                     ByVal cdsubdivida As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "select count(*) from tb_cadastro_financeiro where " & _
        "sistema=@sistema and " & _
                                        "seqsistema = @seqsistema and " & _
                                        "ano=@ano and " & _
                                        "mes=@mes and " & _
                                        "parcela=@parcela and " & _
                                        "cddivida=@cddivida and " & _
                                        "cdsubdivida = @cdsubdivida and " & _
                                        "not pagamento is null"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        Dim Buscou As Integer = cmd.ExecuteScalar()
        conn.Close()

        Return Buscou
    End Function
    ''' <summary>
    ''' Uses the same key as VerificaPagamentoDebito without the payment filter, so it shows whether
    ''' the debit exists at all; BaixaDam calls it before the payment check.
    ''' </summary>
    Function VerificaDebito(ByVal sistema As Integer,
                                     ByVal seqsistema As Double,
                                     ByVal ano As Integer,
                                     ByVal mes As Integer,
                                     ByVal parcela As Integer,
                                     ByVal cddivida As Integer,
                                     ByVal cdsubdivida As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "select count(*) from tb_cadastro_financeiro where " & _
        "sistema=@sistema and " & _
                                        "seqsistema = @seqsistema and " & _
                                        "ano=@ano and " & _
                                        "mes=@mes and " & _
                                        "parcela=@parcela and " & _
                                        "cddivida=@cddivida and " & _
                                        "cdsubdivida = @cdsubdivida"

        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Connection = conn
        If (conn.State = ConnectionState.Closed) Then conn.Open()
        Dim Buscou As Integer = cmd.ExecuteScalar()
        conn.Close()

        Return Buscou
    End Function

End Class
