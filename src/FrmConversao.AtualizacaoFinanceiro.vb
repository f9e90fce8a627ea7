' Runs one-off batch corrections over the financial and property registers. Each button handler
' reads a whole result set into a DataSet and then issues one parameterised command per row. Most
' helpers take the same seven-part key (sistema, seqsistema, ano, mes, parcela, cddivida,
' cdsubdivida), which matches a row in tb_cadastro_financeiro to its detail rows in
' tb_cadastro_financeiro_seq. Every command uses the form-level connection conn: it is opened only
' if closed and closed right after. No transaction spans a pass, so rows changed before a failure
' stay changed. DoEvents calls keep the window responsive during the long loops.
Imports System
Imports System.Data
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Collections
Imports System.Windows.Forms
Imports Stimulsoft.Report


Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every recadastramento row and looks up its cadastro in the 2018 IPTU register. For
    ''' each cadastro found, it calls GravarTabelaAlteracao and then pushes the row's edificacao and
    ''' terreno values through AtualizaEdificacao and AtualizaTerreno. A cadastro that is not found
    ''' only produces a message.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        Dim dsCadastroRec As New DataSet
        Dim wquery As String = ""
        Dim nedificacao As Decimal = 0
        Dim nterreno As Decimal = 0
        Dim wedificacao As Decimal = 0
        Dim wterreno As Decimal = 0

        Dim AREA_CONSTRUCAO_EDIF_A As Decimal = 0
        Dim WK_ATIVO_CAD_IMOBILIARIO As Integer = 0
        Dim WK_CADASTRO As Double = 0
        Dim WK_TIPOFER_A As Integer = 0
        Dim walterartipofer As String = ""
        Dim walteraredifica As String = ""
        Dim walteraredifica_tr As String = ""
        Dim walterartipofer_tr As String = ""

        ' There is no filter, so the whole table is loaded at once and processed in cadastro
        ' order.
        wquery = "select * from recadastramento order by cadastro"
        Dim daCadastroRec = New SqlClient.SqlDataAdapter(wquery, conn)
        daCadastroRec.Fill(dsCadastroRec)

        For Each row As DataRow In dsCadastroRec.Tables(0).Rows
            walterartipofer = ""
            walteraredifica = ""
            walterartipofer_tr = ""
            walteraredifica_tr = ""
            ' These are implicit conversions. A NULL in cadastro, edificacao or terreno raises an
            ' InvalidCastException, which ends the loop at that row.
            WK_CADASTRO = row("cadastro")
            wedificacao = row("edificacao")
            wterreno = row("terreno")


            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim wnumcredor As Integer = 0
            ' The exercise year is fixed at 2018. The count is used only as an existence test, so
            ' any value above zero means found.
            cmd.CommandText = "Select count(*) from tb_cadastro_iptu where cadastro = @cadastro and exercicio = 2018"
            cmd.Parameters.Add("@cadastro", SqlDbType.Float).Value = WK_CADASTRO
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wnumcredor = cmd.ExecuteScalar
            conn.Close()
            ' Both flags are set to "S" right here. As a result, every cadastro that is found gets
            ' the alteration record first and then both the edification and the land update, in
            ' that order.
            If wnumcredor > 0 Then
                walterartipofer = "S"
                walteraredifica = "S"
                If WK_TIPOFER_A <> WK_ATIVO_CAD_IMOBILIARIO Then
                    walterartipofer_tr = "S"
                End If


                If walteraredifica = "S" Or walterartipofer = "S" Or walteraredifica_tr = "S" Or walterartipofer_tr = "S" Then
                    GravarTabelaAlteracao(2018, WK_CADASTRO)

                    If walteraredifica = "S" Then
                        AtualizaEdificacao(WK_CADASTRO, wedificacao)
                    End If
                    If walterartipofer = "S" Then
                        AtualizaTerreno(WK_CADASTRO, wterreno)
                    End If

                Else
                    AtualizaTipoFer(WK_CADASTRO)
                End If

                ' Shows the last cadastro handled, so after a stop the label tells where the pass
                ' got to.
                lblstatus.Text = WK_CADASTRO
                lblstatus.Refresh()

            Else
                ' One modal box appears per missing cadastro, and the loop waits on each until it
                ' is dismissed.
                MsgBox("Cadastro Nao Encontrado no Cadastro Imobiliario")
            End If


            ' Lets the form repaint and handle input between rows of the long pass.
            My.Application.DoEvents()
        Next

        MsgBox("Final da Operação", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Asks for a year and collects the paid single-payment entries (parcela 0) of that year whose
    ''' sistema and seqsistema still have unpaid instalments from that year onward. When ChCorrigir
    ''' is ticked, it marks those instalments paid with the same date. Each such entry is written to
    ''' tb_consulta_debito under the current user, and the rows are shown in a report.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        Dim dsdebitos As New DataSet
        Dim wquery As String = ""
        Dim wcont As Double = 0
        Dim wsistema As Integer = 0
        Dim wseq As Double = 0
        Dim wmes As Integer
        Dim wparcela As Integer = 0
        Dim wcddivida As Integer = 0
        Dim wpagamento As Date
        Dim wcdsubdivida As Integer = 0

        ' InputBox returns text. An empty entry (which is what Cancel returns) or a non-numeric
        ' one is read as 0 and stopped by the zero check.
        Dim wexercicio As Integer = 0
        Integer.TryParse(InputBox("Digite o exercicio a verificar: "), wexercicio)

        If wexercicio = 0 Then
            MsgBox("Exercicio Inválido!")
            Exit Sub
        End If
        ' Called with the current user code before any insert. The report at the end selects rows
        ' by this same user code and generation code 1.
        DeletaDados(WkCodUsuario)
        wmes = 0
        wparcela = 0
        wcddivida = 0
        wcdsubdivida = 0
        ' Keeps only entries of the chosen year that have a payment date and valor_pago above
        ' zero, with parcela 0, cddivida 0 and cdsubdivida 1. Each row therefore carries a payment
        ' date and subdivision 1.
        wquery = "select * from tb_cadastro_financeiro where not pagamento is null and valor_pago > 0 and ano = @ano and parcela=0 and cddivida=0 and cdsubdivida=1 order by sistema,seqsistema,ano,mes,parcela"
        Dim dadebitos As New SqlClient.SqlDataAdapter(wquery, conn)
        dadebitos.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = wexercicio
        dadebitos.Fill(dsdebitos)

        For Each row1 As DataRow In dsdebitos.Tables(0).Rows
            wcont = row1("contribuinte")
            wsistema = row1("sistema")
            wseq = row1("seqsistema")
            ' Overwritten with the row's ano, which equals the typed year because the query
            ' filters on it.
            wexercicio = row1("ano")
            wmes = row1("mes")
            wparcela = row1("parcela")
            wpagamento = row1("pagamento")
            wcdsubdivida = row1("cdsubdivida")

            '' Verifica se há debitos pendentes do seq
            Dim cmdfin As New SqlClient.SqlCommand("", conn)
            Dim wnumcredor As Integer = 0
            ' Counts open instalments (parcela above zero, no payment) for the same sistema and
            ' seqsistema in this year or later. For example, a paid 2018 entry checks instalments
            ' of 2018, 2019 and beyond.
            cmdfin.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano >= @ano and parcela > 0 and cddivida = 0 and cdsubdivida = @cdsubdivida and pagamento is null"
            cmdfin.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
            cmdfin.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseq
            cmdfin.Parameters.Add("@ano", SqlDbType.Int).Value = wexercicio
            cmdfin.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            cmdfin.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wnumcredor = cmdfin.ExecuteScalar
            conn.Close()

            If wnumcredor > 0 Then
                ' Copies the parcela-0 payment date onto every open instalment counted above. On a
                ' later run those instalments are no longer null, so the count drops to zero and
                ' the entry is not listed again.
                If ChCorrigir.Checked = True Then
                    Dim cmdupdate As New SqlClient.SqlCommand("", conn)
                    cmdupdate.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento where sistema=@sistema and seqsistema=@seqsistema and ano>=@ano and cddivida=0 and cdsubdivida=@cdsubdivida and parcela > 0 and pagamento is null"
                    cmdupdate.Parameters.Add("@pagamento", SqlDbType.Date).Value = wpagamento
                    cmdupdate.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                    cmdupdate.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseq
                    cmdupdate.Parameters.Add("@ano", SqlDbType.Int).Value = wexercicio
                    ' The literal 1 equals the row's cdsubdivida, since the query only returns
                    ' subdivision 1.
                    cmdupdate.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = 1
                    If conn.State = ConnectionState.Closed Then
                        conn.Open()
                    End If
                    cmdupdate.ExecuteNonQuery()
                    conn.Close()
                End If
                '' insere credito
                Dim cmddeb As New SqlClient.SqlCommand("", conn)
                ' The insert runs whether or not ChCorrigir is ticked, so an unticked run only
                ' lists. The row takes the parcela-0 keys and values, with correcao, multa and
                ' juros at 0, valor_corrigido equal to valor, and no payment date.
                cmddeb.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES " & _
                        "(@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
                cmddeb.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cmddeb.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = 1
                cmddeb.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wcont
                cmddeb.Parameters.Add("@sistema", SqlDbType.Int).Value = wsistema
                cmddeb.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wseq
                cmddeb.Parameters.Add("@ano", SqlDbType.Int).Value = wexercicio
                cmddeb.Parameters.Add("@mes", SqlDbType.Int).Value = wmes
                cmddeb.Parameters.Add("@parcela", SqlDbType.Int).Value = wparcela
                cmddeb.Parameters.Add("@cddivida", SqlDbType.Int).Value = wcddivida
                cmddeb.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = 1
                cmddeb.Parameters.Add("@vencimento", SqlDbType.Date).Value = row1("vencimento")
                cmddeb.Parameters.Add("@valor", SqlDbType.Decimal).Value = row1("valor")
                cmddeb.Parameters.Add("@correcao", SqlDbType.Decimal).Value = 0
                cmddeb.Parameters.Add("@multa", SqlDbType.Decimal).Value = 0
                cmddeb.Parameters.Add("@juros", SqlDbType.Decimal).Value = 0
                cmddeb.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = row1("valor")
                cmddeb.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = ""
                cmddeb.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = Now
                cmddeb.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
                cmddeb.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
                cmddeb.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
                cmddeb.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = ""
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmddeb.ExecuteNonQuery()
                conn.Close()
                dadebitos = Nothing
            End If

            My.Application.DoEvents()
        Next
        MsgBox("Final da Operação , Teclhe Enter para Visualizar o relatório", MsgBoxStyle.Information)

        ' Loads the report template from wk_caminho_rel and replaces its data sources with a
        ' single source named fonte_dados that uses rel_caminho.
        Dim crReportDocument As New StiReport
        crReportDocument.Load(wk_caminho_rel + "\rel_consulta_geral.mrt")
        crReportDocument.Dictionary.Databases.Clear()
        crReportDocument.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        crReportDocument.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario
        crReportDocument.Dictionary.Variables("tipo_consulta").Value = "à Receber"
        crReportDocument.Dictionary.Variables("atualizado").Value = ""

        ' wuser and wcodigogeracao carry the same usuario and codigo_geracao values written by the
        ' inserts above.
        crReportDocument("wuser") = WkCodUsuario
        crReportDocument("wcodigogeracao") = 1

        crReportDocument.Compile()
        crReportDocument.Show()

    End Sub

    ''' <summary>
    ''' For open or post-2017-paid instalments inscribed in debt up to 2017-12-31, compares each
    ''' instalment's valor with the sum of its tb_cadastro_financeiro_seq rows. When the two differ,
    ''' it rewrites valor to that sum.
    ''' </summary>
    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        Dim dsdebitos As New DataSet
        Dim wquery As String = ""
        Dim woldvalor As Decimal = 0
        Dim wnewvalor As Decimal = 0
        ' parcela <> 0 skips single-payment entries. An instalment qualifies if it is still unpaid
        ' or was paid in a year after 2017.
        wquery = "Select * from tb_cadastro_financeiro where not data_inscricao_divida is null and parcela <> 0 and data_inscricao_divida BETWEEN '1900-12-31' and '2017-12-31' and (pagamento is null or year(pagamento) > 2017)"
        Dim dadebitos As New SqlClient.SqlDataAdapter(wquery, conn)
        dadebitos.Fill(dsdebitos)

        For Each row1 As DataRow In dsdebitos.Tables(0).Rows
            woldvalor = 0
            wnewvalor = 0

            ' busca o saldo atualizado
            woldvalor = SomaValorSeq(row1("sistema"), row1("seqsistema"), row1("ano"), row1("mes"), row1("parcela"), row1("cddivida"), row1("cdsubdivida"))
            ' SomaValorSeq returns 0 when no seq rows match, so the instalment's valor is then
            ' brought down to 0; a failed query stops the loop instead.
            If woldvalor <> row1("valor") Then
                ' atualizavalorFinan subtracts this difference from valor, leaving valor equal to
                ' the seq sum. For example, valor 100 and a seq sum of 80 give 20, and 100 - 20
                ' stores 80.
                wnewvalor = row1("valor") - woldvalor
                atualizavalorFinan(row1("contribuinte"), row1("sistema"), row1("seqsistema"), row1("ano"), row1("mes"), row1("parcela"), row1("cddivida"), row1("cdsubdivida"), wnewvalor)
            End If
            My.Application.DoEvents()
        Next

        MsgBox("Final da geração!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Subtracts the given amount from valor in every tb_cadastro_financeiro row that matches the
    ''' contribuinte plus the seven-part key. A negative amount raises valor.
    ''' </summary>
    Public Sub atualizavalorFinan(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_financeiro set valor = valor - @valor where contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida= @cddivida and cdsubdivida = @cdsubdivida"
        cmd.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@contribuinte", SqlDbType.Float).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.Float).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' ExecuteScalar is used to run the UPDATE. Its result is discarded, so the caller gets no
        ' count of rows changed, and zero matches passes silently.
        cmd.ExecuteScalar()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Sets valor_desconto in tb_dam_detalhes to the given amount for the row matching id,
    ''' contribuinte and the seven-part key. The amount replaces the current value rather than
    ''' adding to it.
    ''' </summary>
    Public Sub atualizavalorDesc(ByVal id As Double, ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "update tb_dam_detalhes set valor_desconto = @valor where id = @id and contribuinte = @contribuinte and sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida= @cddivida and cdsubdivida = @cdsubdivida"
        cmd.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@id", SqlDbType.Float).Value = id
        cmd.Parameters.Add("@contribuinte", SqlDbType.Float).Value = contribuinte
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.Float).Value = seqsistema
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteScalar()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Without an As clause the result is an Object holding a Decimal. SUM over no matching rows
    ''' still returns one row with NULL, which becomes 0; any exception is passed to the caller.
    ''' </summary>
    Public Function SomaValorSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim wsaldo As Decimal = 0
        Try
            Dim dadebitos As New DataSet
            Dim daDebito As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            daDebito.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            daDebito.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            daDebito.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            daDebito.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            daDebito.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            daDebito.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            daDebito.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            daDebito.Fill(dadebitos)

            If dadebitos.Tables.Count > 0 Then
                Dim row As DataRow = dadebitos.Tables(0).Rows(0)
                If Not IsDBNull(row.Item(0)) Then
                    wsaldo = (row.Item(0))
                Else
                    wsaldo = 0
                End If
            Else
                wsaldo = 0
            End If

            Return (wsaldo)
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Asks for a conversion password. For 2018-paid seq rows that have a parcelling discount and
    ''' no valor_pago, it finds the parcelling that the entry belongs to. It then adds that
    ''' discount, split by objGeral.ValorParcelas, to every instalment of the parcelling.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Dim wpass As String = InputBox("Digite a senha de conversao: ")
        ' Nothing runs, and no message is shown, unless the typed text equals the SenhaConversao
        ' setting.
        If wpass = My.Settings.SenhaConversao Then
            
            Dim wquery As String = ""
            Dim dsdebitos As New DataSet
            Dim wparcelamento As New ArrayList()
            Dim wsistema As Integer = 0
            Dim wseq As Double = 0
            Dim wano, wmes As Integer
            Dim wparcela As Integer = 0
            Dim wcddivida As Integer = 0
            Dim wpagamento As Date
            Dim wdesconto As Decimal = 0
            Dim wcdsubdivida As Integer = 0
            Dim wcorrecao As Decimal = 0
            Dim wmulta As Decimal = 0
            Dim wvalor As Decimal = 0
            Dim wtributo As Integer = 0
            Dim wteste As Integer = 0

            ' Ordered by the full key, so rows of the same sistema and seqsistema are handled
            ' together.
            wquery = "SELECT * from tb_cadastro_financeiro_seq where year(pagamento)=2018 and desconto_parcelamento > 0 and valor_pago is null order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida"
            Dim dadebitos As New SqlClient.SqlDataAdapter(wquery, conn)
            dadebitos.Fill(dsdebitos)

            For Each row1 As DataRow In dsdebitos.Tables(0).Rows
                wsistema = row1("sistema")
                wseq = row1("seqsistema")
                wano = row1("ano")
                wmes = row1("mes")
                wparcela = row1("parcela")
                wcddivida = row1("cddivida")
                wcdsubdivida = row1("cdsubdivida")
                wtributo = row1("tributo")
                wpagamento = row1("pagamento")
                wdesconto = row1("desconto_parcelamento")

                ' The result is a flat list of cddivida_parc and cdsubdivida_parc pairs. Only the
                ' first pair, at indexes 0 and 1, is used.
                wparcelamento = BuscaParcelamento(wsistema, wseq, wano, wmes, wparcela, wcddivida, wcdsubdivida)
                If wparcelamento.Count > 0 Then
                    ' Skips entries that are not part of a parcelling, whose parcelling codes are
                    ' NULL.
                    If Not IsDBNull(wparcelamento(0)) Then
                        Dim wcdividaparc As Integer = wparcelamento(0)
                        Dim wcdsubdividaparc As Integer = wparcelamento(1)
                        ' A 99/99 pair switches sistema to 0 for every call made for this row. The
                        ' next row reloads wsistema from its own data.
                        If wcdividaparc = 99 And wcdsubdividaparc = 99 Then
                            wsistema = 0
                        End If
                        Dim wtotparcparc As Integer = QtdParcelaParc(wsistema, wseq, wcdividaparc, wcdsubdividaparc, wpagamento)
                        ' A zero from QtdParcelaParc shows the keys in a message and leaves this
                        ' row unchanged.
                        If wtotparcparc = 0 Then
                            MsgBox("erro na conversao!, sistema: " + wsistema.ToString + " seqsistema: " + wseq.ToString)
                        Else
                            ' wparcelamento is reused to hold the split. Index 0 goes to the last
                            ' instalment and index 1 to all the others. With 3 instalments,
                            ' instalments 1 and 2 get index 1 and instalment 3 gets index 0.
                            wparcelamento = objGeral.ValorParcelas(wdesconto, wtotparcparc, 0)
                            Dim wdifdesconto As Decimal = wparcelamento(0)
                            Dim wdescontoparcela As Decimal = wparcelamento(1)
                            For i As Integer = 1 To wtotparcparc
                                If i = wtotparcparc Then
                                    ' The payment date is passed as the inscription date, so only
                                    ' seq rows whose financeiro row was inscribed on that date are
                                    ' changed.
                                    atualizavalorFinanSeqDesc(wsistema, wseq, wcdividaparc, wcdsubdividaparc, i, wtributo, wpagamento, wdifdesconto)
                                Else
                                    atualizavalorFinanSeqDesc(wsistema, wseq, wcdividaparc, wcdsubdividaparc, i, wtributo, wpagamento, wdescontoparcela)
                                End If

                            Next
                        End If
                    End If
                End If

                My.Application.DoEvents()
            Next
            MsgBox("Final da geração!", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Adds the amount to desconto_parcelamento of tb_cadastro_financeiro_seq rows matching
    ''' sistema, seqsistema, cddivida, cdsubdivida, parcela and tributo whose joined financeiro row
    ''' has the given data_inscricao_divida. ano and mes are not filtered, so every year and month
    ''' with that instalment number is increased. Running the pass again adds the amount again.
    ''' </summary>
    Public Sub atualizavalorFinanSeqDesc(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal parcela As Integer, ByVal tributo As Integer, ByVal data_inscricao As Date, ByVal valor As decimal)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "update tb_cadastro_financeiro_seq set tb_cadastro_financeiro_seq.desconto_parcelamento = tb_cadastro_financeiro_seq.desconto_parcelamento + @valor from tb_cadastro_financeiro_seq inner join tb_cadastro_financeiro on tb_cadastro_financeiro_seq.sistema = tb_cadastro_financeiro.sistema and tb_cadastro_financeiro_seq.seqsistema = tb_cadastro_financeiro.seqsistema and tb_cadastro_financeiro_seq.ano = tb_cadastro_financeiro.ano and tb_cadastro_financeiro_seq.mes = tb_cadastro_financeiro.mes and tb_cadastro_financeiro_seq.parcela = tb_cadastro_financeiro.parcela and tb_cadastro_financeiro_seq.cddivida = tb_cadastro_financeiro.cddivida and tb_cadastro_financeiro_seq.cdsubdivida = tb_cadastro_financeiro.cdsubdivida where tb_cadastro_financeiro_seq.sistema = @sistema and tb_cadastro_financeiro_seq.seqsistema = @seqsistema and tb_cadastro_financeiro_seq.cddivida = @cddivida and tb_cadastro_financeiro_seq.cdsubdivida = @cdsubdivida and tb_cadastro_financeiro_seq.parcela=@parcela and tb_cadastro_financeiro_seq.tributo = @tributo and tb_cadastro_financeiro.data_inscricao_divida=@data_inscricao_divida"
        cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao
        cmd.Parameters.Add("valor", SqlDbType.Decimal).Value = valor
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@seqsistema", SqlDbType.Float).Value = seqsistema
        cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteScalar()
        conn.Close()

    End Sub
    ''' <summary>
    ''' Returns an ArrayList typed as Object, with two entries per matching financeiro row
    ''' (cddivida_parc, then cdsubdivida_parc) in row order. If there are no rows, or an exception
    ''' occurs, the entries collected so far are returned, often an empty list, which the caller's
    ''' Count check skips.
    ''' </summary>
    Public Function BuscaParcelamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim wtributo As New ArrayList()
        Try
            Dim dadebitos As New DataSet
            Dim daDebito As New SqlClient.SqlDataAdapter("select cddivida_parc,cdsubdivida_parc from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            daDebito.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daDebito.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            daDebito.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            daDebito.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            daDebito.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            daDebito.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            daDebito.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            daDebito.Fill(dadebitos)
            For Each row As DataRow In dadebitos.Tables(0).Rows
                wtributo.Add(row(0))
                wtributo.Add(row(1))
            Next
            Return (wtributo)
        Catch ex As Exception
            Return (wtributo)
        End Try
    End Function
End Class
