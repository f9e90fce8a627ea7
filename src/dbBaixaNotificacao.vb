Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Windows.Forms

''' <summary>
''' Posts a bank-paid notice in steps. The notice's debts are looked up and shown on
''' FrmBaixaNotificacao, then checked against the paid amount. Each detail debt is then either
''' posted to the ledger or recorded as not imported.
''' </summary>
Public Class dbBaixaNotificacao
    ''' <summary>
    ''' Writes the ledger payment records for each debt that BaixaDam posts.
    ''' </summary>
    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral()
    End Sub

    ''' <summary>
    ''' Runs one imported payment through the posting flow and returns "" on success or an error
    ''' text. id_header and id_detalhes only travel on to nao_importado, where they tag debts that
    ''' could not be posted. Order matters here: Limpar resets TxtValorPago before BuscaDam writes
    ''' the notice total into it, and the check below reads that box. The form is therefore the
    ''' channel between lookup and check.
    ''' </summary>
    Public Function Importar(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal exercicio As Integer, ByVal notificacao As Double, ByVal pagamento As Date, ByVal credito As Date, ByVal valor_pago As Decimal, ByVal banco As String)
        Call AlimentaBanco()
        Call Limpar()
        ' BuscaDam fails both on a query error and when no non-reversed notice matches the
        ' exercise and number.
        If BuscaDam(exercicio, notificacao) = "Erro" Then
            MsgBox("Número Notificação inválida!")
            Return "Erro"
        End If

        ' The comparison is exact: a notice totalling 150.25 paid with 150.20 is rejected before
        ' anything is posted. CDec parses the box's text using the current culture.
        If CDec(FrmBaixaNotificacao.TxtValorPago.Text) <> valor_pago Then
            MsgBox("Notificacao: " & exercicio & "/" & notificacao & " com valor diferente do pagamento!")
            Return "Erro - Valor Pago Diferente da Notificação Gerada"
        End If


        Dim msg = ""
        Dim notificacao_paga As Integer = 0

        ' banco must hold a numeric bank id, because CInt throws on any other text and that
        ' exception is not caught in this function.
        msg = BaixaDam(id_header, id_detalhes, exercicio, notificacao, CInt(banco), pagamento, credito)
        Return msg
    End Function

    ''' <summary>
    ''' Resets the posting form's fields, giving TxtValorPago "0,00" as its starting text.
    ''' </summary>
    Public Sub Limpar()
        FrmBaixaNotificacao.CmbBanco.SelectedValue = -1
        FrmBaixaNotificacao.TxtNotificacao.Text = ""
        FrmBaixaNotificacao.TxtPagamento.Value = Now
        FrmBaixaNotificacao.TxtDataCredito.Value = Now
        FrmBaixaNotificacao.TxtExercicio.Text = ""
        FrmBaixaNotificacao.TxtNotificacao.Text = ""
        FrmBaixaNotificacao.TxtContribuinte.Text = ""
        FrmBaixaNotificacao.TxtValorPago.Text = "0,00"
        FrmBaixaNotificacao.TxtVencimento.Text = ""
    End Sub


    ''' <summary>
    ''' Fills the bank combo with every tb_cadbanc row. The shown text joins bank, branch and
    ''' description with dashes, and id is kept as the value. A failure is shown in a message and
    ''' leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim da As New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet()
            da.Fill(ds)
            FrmBaixaNotificacao.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmBaixaNotificacao.CmbBanco.DisplayMember = "nomeadd"
            FrmBaixaNotificacao.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a notice's total, due date and taxpayer into the form and returns "" or "Erro". Debts
    ''' are grouped by exercise, number, contributor and due date, and their valor_corrigido is
    ''' summed. For example, debts of 100.00 and 50.25 show a total of 150.25. Only the first group
    ''' is read when there are several.
    ''' </summary>
    Public Function BuscaDam(ByVal exercicio As Integer, ByVal notificacao As Double)
        Dim ret = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("SELECT tb_notificacao_debitos.notificacao_exercicio, tb_notificacao_debitos.notificacao_numero," &
                                         "tb_notificacao_debitos.contribuinte,tb_notificacao.vencimento,sum(tb_notificacao_debitos.valor_corrigido) as total" &
                                         " FROM tb_notificacao_debitos INNER JOIN tb_notificacao ON tb_notificacao_debitos.id_notificacao = tb_notificacao.id" &
                                         " where tb_notificacao.data_estorno is null and tb_notificacao_debitos.notificacao_exercicio=@exercicio and " &
                                         "tb_notificacao_debitos.notificacao_numero=@notificacao  group by tb_notificacao_debitos.notificacao_exercicio," &
                                         "tb_notificacao_debitos.notificacao_numero,tb_notificacao_debitos.contribuinte,tb_notificacao.vencimento", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@notificacao", SqlDbType.BigInt).Value = notificacao

            da.Fill(ds)
            ' An empty result makes Rows(0) throw, and the Catch turns that into "Erro". This is
            ' how an unknown or reversed notice is reported.
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("total")) Then
                FrmBaixaNotificacao.TxtValorPago.Text = dr.Item("total").ToString
            End If
            If Not IsDBNull(dr.Item("vencimento")) Then
                ' Keeps the first ten characters of the date's text, which cuts off the time that
                ' ToString appends when the date part is ten characters long.
                FrmBaixaNotificacao.TxtVencimento.Text = Mid(dr.Item("vencimento").ToString, 1, 10)
            End If
            If Not IsDBNull(dr.Item("contribuinte")) Then
                ' BuscaContribuinte writes the name itself on success; only when it fails is the
                ' box's text replaced with the not-registered notice.
                If BuscaContribuinte(dr.Item("contribuinte")) = "Erro" Then
                    FrmBaixaNotificacao.TxtContribuinte.Text = "Contribuinte Não Cadastrado!"
                End If
            End If

            ret = ""
        Catch ex As Exception
            ret = "Erro"
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Writes the taxpayer's nome into the form and returns "". A missing code makes Rows(0) throw,
    ''' so it returns "Erro", as it also does on a query failure. The parameter is an Integer, so a
    ''' contributor value that cannot convert throws at the call in BuscaDam and is reported there
    ''' as a failed notice.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Dim ret = ""
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte

            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dr.Item("nome")) Then
                FrmBaixaNotificacao.TxtContribuinte.Text = dr.Item("nome").ToString
            End If

            ret = ""
        Catch ex As Exception
            ret = "Erro"
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Posts each detail debt of the notice. A debt is posted only when it exists in
    ''' tb_cadastro_financeiro and has no payment yet; every other debt goes to nao_importado. The
    ''' function returns "" once all rows are handled, the first posting error message, or "Erro"
    ''' on any exception.
    ''' </summary>
    Public Function BaixaDam(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal exercicio As Integer, ByVal notificacao As Double, ByVal banco As Integer, ByVal pagamento As Date, ByVal credito As Date)
        Try
            Dim contrib As Integer = 0
            Dim sistema As Integer = 0
            Dim seqsistema As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0
            Dim valor As Decimal = 0.0
            Dim valor_corrigido As Decimal = 0.0
            Dim correcao As Decimal = 0.0
            Dim multa As Decimal = 0.0
            Dim juros As Decimal = 0.0
            Dim msg As String
            Dim tem_habilitado = 0
            Dim ds = New DataSet()
            ' Only details of a non-reversed notice are read, in ledger key order, so postings and
            ' not-imported records are written in that order.
            Dim da As New SqlDataAdapter("Select tb_notificacao_debitos_det.* from tb_notificacao_debitos_det inner JOIN tb_notificacao on tb_notificacao_debitos_det.id_notificacao = tb_notificacao.id where ano_notificacao = @exercicio and numero_notificacao=@notificacao and tb_notificacao.data_estorno is null order by contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@notificacao", SqlDbType.BigInt).Value = notificacao

            da.Fill(ds)
            For Each r As DataRow In ds.Tables(0).Rows
                ' Each field goes through its text form into a typed variable. A NULL becomes an
                ' empty string, which fails the conversion, ends the loop and returns "Erro". Rows
                ' handled before that point have already been written.
                contrib = r("contribuinte").ToString
                sistema = r("Sistema").ToString
                seqsistema = r("SeqSistema").ToString
                ano = r("Ano").ToString
                mes = r("Mes").ToString
                parcela = r("Parcela").ToString
                cddivida = r("CdDivida").ToString
                cdsubdivida = r("CdSubDivida").ToString
                valor = r("valor").ToString
                ' The amount posted comes from the valor_sugerido column.
                valor_corrigido = r("valor_sugerido").ToString
                correcao = r("correcao").ToString
                multa = r("multa").ToString
                juros = r("juros").ToString

                ' VerificaDebito counts ledger rows with this seven-part key; zero means the debt
                ' is not in the ledger and cannot be posted.
                tem_habilitado = VerificaDebito(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
                If tem_habilitado > 0 Then
                    tem_habilitado = 0
                    ' A count above zero here means the debt already has a payment, so it is
                    ' logged as not imported rather than posted again.
                    tem_habilitado = VerificaPagamentoDebito(pagamento, banco, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
                    If tem_habilitado = 0 Then
                        ' valor_corrigido is passed both as the amount paid and as the amount
                        ' credited, and r("vencimento") is handed over as text.
                        msg = objGeral.GravarPagamentoFinanceiro(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor_corrigido, 0.0, juros, multa, correcao, 0.0, pagamento, banco, WkCodUsuario, credito, valor_corrigido, 2, r("vencimento").ToString, 0, contrib, "", 0.0)
                        ' The sequence record is written only when the ledger payment returns an
                        ' empty message.
                        If msg = "" Then
                            msg = objGeral.GravaPagamentoSeq(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_corrigido, 0.0, juros, multa, correcao, 0.0, pagamento, 0.0)
                        End If
                        If msg <> "" Then Return msg
                    Else
                        Call nao_importado(id_header, id_detalhes, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_corrigido, pagamento)
                    End If
                Else
                    Call nao_importado(id_header, id_detalhes, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_corrigido, pagamento)
                End If
            Next r
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts one tb_importa_naoimportado row for a debt that could not be posted, tagged with the
    ''' import's id_header and id_detalhes. valor_pago is stored both as the paid amount and as
    ''' valor_naoimportado, so the whole paid value counts as not imported. BaixaDam passes
    ''' valor_corrigido as valor_pago.
    ''' </summary>
    Public Sub nao_importado(ByVal id_header As Double, ByVal id_detalhes As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valor_pago As Decimal, ByVal pagamento As Date)
        Dim comand = New SqlCommand("", conn)
        comand.CommandText = "INSERT INTO tb_importa_naoimportado (id_header,id_detalhes,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,pagamento,valor_naoimportado) VALUES (@id_header,@id_detalhes,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@pagamento,@valor_naoimportado)"
        comand.Parameters.Add("@id_header", SqlDbType.BigInt).Value = id_header
        comand.Parameters.Add("@id_detalhes", SqlDbType.BigInt).Value = id_detalhes
        comand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comand.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        comand.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
        comand.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
        comand.Parameters.Add("@valor_naoimportado", SqlDbType.Decimal).Value = valor_pago

        ' Opens conn only when it is closed, but always closes it afterwards.
        If conn.State = ConnectionState.Closed Then conn.Open()
        comand.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Counts the notice's detail debts whose ledger entry, matched on contributor and the seven
    ''' key fields, has a non-null pagamento. Zero means none of them is paid.
    ''' </summary>
    Public Function VerificaPagamento(ByVal exercicio As Integer, ByVal notificacao As Double)
        Dim comand = New SqlCommand("", conn)
        comand.CommandText = "select count(*) from tb_notificacao_debitos_det as dam inner join tb_cadastro_financeiro as finan on dam.contribuinte = finan.contribuinte and dam.sistema = finan.sistema and dam.seqsistema = finan.seqsistema and dam.ano = finan.ano and dam.mes = finan.mes and dam.parcela = finan.parcela and dam.cddivida = finan.cddivida and dam.cdsubdivida = finan.cdsubdivida where dam.ano_notificacao = @exercicio and dam.numero_notificacao = @notificacao and not finan.pagamento is null"
        comand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        comand.Parameters.Add("@notificacao", SqlDbType.BigInt).Value = notificacao
        comand.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim x As Integer = comand.ExecuteScalar()
        conn.Close()

        Return x
    End Function

    ''' <summary>
    ''' Counts ledger rows with this key that already have a pagamento, and BaixaDam treats any
    ''' count above zero as already paid. The match uses only the seven key fields, so the pagamento
    ''' and banco arguments do not enter the query.
    ''' </summary>
    Public Function VerificaPagamentoDebito(ByVal pagamento As Date, ByVal banco As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim comand = New SqlCommand("", conn)
        comand.CommandText = "select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida = @cdsubdivida and not pagamento is null"
        comand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        comand.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim x As Integer = comand.ExecuteScalar()
        conn.Close()
        Return x
    End Function

    ''' <summary>
    ''' Counts ledger rows with this key whether or not they are paid, and BaixaDam needs a count
    ''' above zero before it checks for payment. Unlike VerificaPagamento, contribuinte is not part
    ''' of the match.
    ''' </summary>
    Public Function VerificaDebito(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim comand = New SqlCommand("", conn)
        comand.CommandText = "select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida = @cdsubdivida"
        comand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        comand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        comand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        comand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        comand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        comand.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim x As Integer = comand.ExecuteScalar()
        conn.Close()
        Return x
    End Function

End Class
