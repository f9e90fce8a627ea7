Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports Stimulsoft.Report

''' <summary>
''' Recalculates correction, fine and interest for every debt entry of one certified debt record up
''' to a chosen reference date, shows the results in the FrmExecucao_AlteracaoDivida grid, and
''' writes changes at both the entry level and the per-tax level. AtualizaCertidaoDet loads entries
''' through BuscaDadosExecucaoDet, and AtualizaTributos does the same arithmetic for each tax of one
''' entry. Both hand the amounts to a shared dbGeral instance and read the module-level
''' WkAcumulaMulta flag. Every query and command runs on the shared connection conn. AlterarDebito
''' changes the header total, InserirDebito_Alteracao logs an entry into tb_execucao_debitos_alt and
''' ExluirDebito deletes an entry. When logging or deleting fails, ReverterAtualizacao restores the
''' previous header total and ReverterInsercao removes the log rows of that change, so the header
''' update is expected to run before them.
''' </summary>
Public Class dbExecucao_AlteracaoDivida

    ''' <summary>
    ''' Single calculator used for every correction, fine, interest and discount-cancellation lookup
    ''' in this class; it is set in the constructor, before any method can use it.
    ''' </summary>
    Protected objGeral As dbGeral
    Public Sub New()
        objGeral = New dbGeral
    End Sub
    'Atualiza Valor da CDA
    Public Function AtualizaCertidaoDet(ByVal exercicio As Integer, ByVal cda As Integer, ByVal id_exec As Integer, ByVal dt_referencia As Date, ByVal ch_correcao As Boolean, ByVal ch_multa As Boolean, ByVal ch_juros As Boolean, ByVal wparcelamento As Boolean)
        ' Returns an empty string on success and the text Erro on any exception, so callers must
        ' compare the result rather than catch. Rows are changed only in memory and then bound to
        ' the grid; this method writes nothing to the database, it only reads
        ' tb_cadastro_financeiro for discounts.
        Try
            ' Loads the entries of one record (certificate year, number and execution id), already
            ' ordered by their composite key, each with a Seleção column set to true.
            Dim dt As DataTable = BuscaDadosExecucaoDet(exercicio, cda, id_exec, False, wparcelamento)

            Dim referencia As Date = dt_referencia 'Data que esta atualizando

            Dim dias_multa As Integer = 0, valor_corrigido As Decimal = 0.0, valor_multa As Decimal = 0.0, valor_juros As Decimal = 0.0
            Dim valor_total As Decimal = 0.0, valor_base_juros As Decimal, base_multa As Decimal, obs As String = "", historico As String = ""
            Dim dias As Double, ano_parcela As Integer, mes_parcela As Integer, parcela_parcela As Integer, cddivida_parcela As Integer, cdsubdivida_parcela As Integer, indicesacumulado As Integer

            Dim sistema As Integer = 0
            Dim seqsistema As Double = 0.0
            Dim sub_valor As Decimal
            Dim desconto_parcelamento As Decimal = 0
            ' Each pass recomputes one entry; valor_total, valor_multa and valor_juros are
            ' reassigned in every branch before they are used, so the due date and the amount
            ' decide which branch runs.
            For Each row As DataRow In dt.Rows
                ' Pumps pending window messages so the form stays responsive on large records; it
                ' also lets other UI events run in the middle of the loop.
                My.Application.DoEvents()
                'Procuro o sistema para efetuar a atualização de CDAS
                sistema = row.Item("sistema")
                seqsistema = row.Item("seqsistema")
                ano_parcela = row.Item("ano")
                mes_parcela = row.Item("mes")
                parcela_parcela = row.Item("parcela")
                cddivida_parcela = row.Item("cddivida")
                cdsubdivida_parcela = row.Item("cdsubdivida")
                Dim vencimento As Date = row.Item("vencimento")
                Dim valor As Decimal = row.Item("valor")
                ' Kept as text and passed unchanged to CalculaMulta and CalculaJuros, which
                ' receive it in that form.
                Dim data_inscricao As String = row.Item("data_inscricao")
                ' Only entries past due at the reference date with a positive amount are
                ' recalculated. Example: an amount of 100 due five days before the reference goes
                ' through; the same entry with the reference on its due date, or with amount 0,
                ' keeps the correction, fine, interest and suggested total loaded from the table.
                If (dt_referencia > vencimento And valor > 0) Then
                    If (ch_correcao = True) Then
                        ' CalculaCorrecao returns only the correction increment, which is why it
                        ' is added to the original amount rather than replacing it; amount 100
                        ' with correction 8 gives a running total of 108.
                        valor_corrigido = objGeral.CalculaCorrecao(vencimento, referencia, valor)
                        row.Item("correcao") = valor_corrigido
                        valor_total = valor + valor_corrigido
                    Else
                        row.Item("correcao") = valor_corrigido
                        valor_total = valor 'Para os Casos de nao haver correcao
                    End If
                    ' Whole calendar days from the due date to the reference date, shared by the
                    ' fine and interest calculations below.
                    dias = DateDiff(DateInterval.Day, vencimento, referencia)

                    ' Short delays that follow a weekend due date are shortened. With default
                    ' settings Weekday returns 1 for Sunday and 7 for Saturday, the same values as
                    ' the FirstDayOfWeek members compared below. Due on Saturday and referenced on
                    ' Monday gives 2 days, reduced to 0; due on Sunday and referenced on Monday
                    ' gives 1, reduced to 0; due on Saturday and referenced on Sunday gives 1,
                    ' reduced to -1.
                    If dias <= 2 Then
                        Dim dia_semana1 = Weekday(vencimento)
                        If dia_semana1 = FirstDayOfWeek.Sunday Then
                            dias -= 1
                        End If
                        If dia_semana1 = FirstDayOfWeek.Saturday Then
                            dias -= 2
                        End If
                    End If

                    'Verifica se tem multa
                    If ch_multa = True Then
                        ' The fine is computed over the corrected total (amount plus correction,
                        ' when enabled), with the original amount passed separately as the last
                        ' argument.
                        valor_multa = objGeral.CalculaMulta(vencimento, referencia, valor_total, dias, data_inscricao, 0, valor)
                        row.Item("multa") = valor_multa
                    Else
                        valor_multa = 0.0
                        row.Item("multa") = valor_multa
                    End If
                    ' From here valor_total includes the fine, which matters for the interest base
                    ' chosen next.
                    valor_total = valor_total + valor_multa

                    If ch_juros = True Then
                        ' When the first character of WkAcumulaMulta is 1, the fine is taken back
                        ' out of the interest base. Amount 100, correction 10 and fine 2.20 give
                        ' valor_total 112.20; interest is then computed on 110, otherwise on
                        ' 112.20.
                        If Mid$(WkAcumulaMulta, 1, 1) = "1" Then
                            valor_juros = objGeral.CalculaJuros(vencimento, referencia, valor_total - valor_multa, dias, data_inscricao, 0)
                            row.Item("juros") = valor_juros
                        Else
                            valor_juros = objGeral.CalculaJuros(vencimento, referencia, valor_total, dias, data_inscricao, 0)
                            row.Item("juros") = valor_juros
                        End If
                    Else
                        valor_juros = 0.0
                        row.Item("juros") = valor_juros
                    End If

                    ' Only entries with a debt code look up an installment-plan discount in
                    ' tb_cadastro_financeiro, matched on the full seven-part key of the entry.
                    If cddivida_parcela > 0 Then
                        Dim dtparc As New DataSet
                        Dim daparc As New SqlClient.SqlDataAdapter("Select desconto_parcelamento from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida ", conn)
                        daparc.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                        daparc.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                        daparc.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano_parcela
                        daparc.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes_parcela
                        daparc.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela_parcela
                        daparc.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida_parcela
                        daparc.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida_parcela
                        ' Fill opens conn when it is closed and closes it again afterwards, so no
                        ' explicit Open is needed for this read or the other adapter reads in this
                        ' class.
                        daparc.Fill(dtparc)
                        ' No matching financial row, or a null discount, resets the discount to
                        ' zero.
                        If dtparc.Tables(0).Rows.Count > 0 Then
                            Dim rowparc As DataRow = dtparc.Tables(0).Rows(0)
                            If Not IsDBNull(rowparc("desconto_parcelamento")) Then
                                desconto_parcelamento = rowparc("desconto_parcelamento").ToString
                            Else
                                desconto_parcelamento = 0
                            End If
                        Else
                            desconto_parcelamento = 0
                        End If
                        ' A positive discount is folded into interest only when
                        ' VerificaCancelamentoDesconto answers S for this entry at the reference
                        ' date. The interest column then shows interest plus discount, and the
                        ' suggested total includes it; interest 5 with discount 3 gives juros 8.
                        If desconto_parcelamento > 0 Then
                            'verifico se o desconto foi cancelado
                            If objGeral.VerificaCancelamentoDesconto(sistema, seqsistema, cddivida_parcela, cdsubdivida_parcela, referencia) = "S" Then
                                'So subtrai se o desconto estiver ativo, caso contrario nao subtrai.
                                valor_juros += desconto_parcelamento
                                row.Item("juros") = valor_juros
                            End If
                        End If
                    End If
                    ' Interest, including any discount folded in above, is added last.
                    valor_total = valor_total + valor_juros
                    ' Suggested total is amount plus correction (when enabled) plus fine plus
                    ' interest, and is what the grid shows for due entries.
                    row.Item("valor_sugerido") = valor_total
                Else

                    ' Only the local accumulators are reset here; the row keeps the values loaded
                    ' from tb_execucao_debitos_det, so the grid shows the stored figures for
                    ' entries that are not due.
                    dias = 0
                    valor_corrigido = 0.0
                    valor_multa = 0.0
                    valor_juros = 0.0
                    valor_total = valor

                End If
            Next
            ' Binding the table to the form's grid through its default instance is the only way
            ' results leave this method, so the form must be available when this runs.
            FrmExecucao_AlteracaoDivida.GridConsulta.DataSource = dt
            FrmExecucao_AlteracaoDivida.GridConsulta.DataMember = dt.ToString
            'Ajusto as colunas do grid
            FrmExecucao_AlteracaoDivida.GridView1.ClearColumnsFilter()
            FrmExecucao_AlteracaoDivida.GridView1.OptionsFind.ClearFindOnClose = True
            ' With automatic column width off, the fixed widths below are kept and the grid
            ' scrolls horizontally instead of squeezing its 21 columns.
            FrmExecucao_AlteracaoDivida.GridView1.OptionsView.ColumnAutoWidth = False
            ' Column positions follow the SELECT list of BuscaDadosExecucaoDet: 0 Seleção, 1
            ' contribuinte, 7 cddivida, 8 cdsubdivida, 12 valor, 16 valor_sugerido, 20
            ' usuario_criador. Changing that query's column order shifts every width, caption and
            ' edit flag set here.
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).Caption = "Seleciona"
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).Width = 80
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).Visible = True
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).OptionsColumn.AllowEdit = True
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).OptionsFilter.AllowAutoFilter = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(1).Width = 70
            FrmExecucao_AlteracaoDivida.GridView1.Columns(2).Width = 55
            FrmExecucao_AlteracaoDivida.GridView1.Columns(3).Width = 70
            FrmExecucao_AlteracaoDivida.GridView1.Columns(4).Width = 50
            FrmExecucao_AlteracaoDivida.GridView1.Columns(5).Width = 50
            FrmExecucao_AlteracaoDivida.GridView1.Columns(6).Width = 60
            FrmExecucao_AlteracaoDivida.GridView1.Columns(7).Width = 30
            ' Short captions D and SB label the cddivida and cdsubdivida columns to fit their
            ' 30-pixel widths.
            FrmExecucao_AlteracaoDivida.GridView1.Columns(7).Caption = "D"
            FrmExecucao_AlteracaoDivida.GridView1.Columns(8).Width = 30
            FrmExecucao_AlteracaoDivida.GridView1.Columns(8).Caption = "SB"
            FrmExecucao_AlteracaoDivida.GridView1.Columns(9).Width = 80
            FrmExecucao_AlteracaoDivida.GridView1.Columns(10).Width = 85
            FrmExecucao_AlteracaoDivida.GridView1.Columns(11).Width = 85
            FrmExecucao_AlteracaoDivida.GridView1.Columns(12).Width = 80
            FrmExecucao_AlteracaoDivida.GridView1.Columns(13).Width = 80
            FrmExecucao_AlteracaoDivida.GridView1.Columns(14).Width = 90
            FrmExecucao_AlteracaoDivida.GridView1.Columns(15).Width = 80
            FrmExecucao_AlteracaoDivida.GridView1.Columns(16).Width = 90
            FrmExecucao_AlteracaoDivida.GridView1.Columns(17).Width = 80
            FrmExecucao_AlteracaoDivida.GridView1.Columns(18).Width = 100
            FrmExecucao_AlteracaoDivida.GridView1.Columns(19).Width = 90
            FrmExecucao_AlteracaoDivida.GridView1.Columns(20).Width = 90

            ' Only the selection checkbox in column 0 stays editable; columns 1 to 19 are locked,
            ' and column 20 keeps the grid's default.
            FrmExecucao_AlteracaoDivida.GridView1.Columns(1).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(2).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(3).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(4).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(5).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(6).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(7).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(8).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(9).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(10).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(11).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(12).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(13).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(14).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(15).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(16).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(17).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(18).OptionsColumn.AllowEdit = False
            FrmExecucao_AlteracaoDivida.GridView1.Columns(19).OptionsColumn.AllowEdit = False
            Return ""
        Catch ex As Exception
            ' Any failure, including one in the grid setup after the loop, returns Erro without
            ' showing a message.
            Return "Erro"
        End Try
    End Function
    'Busca todas as CDAs de Execução
    Public Function BuscaDadosExecucao(ByVal exercicio As Integer, ByVal numero As Double)
        ' Returns the header rows of one record, matched on exercise and certificate number, that
        ' have no exclusion date.
        Try
            Dim dt As DataTable = New DataTable
            Dim da As New SqlClient.SqlDataAdapter("SELECT id_execucao, contribuinte, valor_corrigido, cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote FROM tb_execucao_debitos WHERE certidao_exercicio=@exercicio AND certidao_numero=@cda and tb_execucao_debitos.data_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cda", SqlDbType.BigInt).Value = numero
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Return MsgBox("Erro ao buscar a CDA")
        End Try
    End Function
    ''' <summary>
    ''' Reads the sistema and compromissario columns of one execution by its id; an unknown id gives
    ''' an empty table.
    ''' </summary>
    Public Function BuscaExecucao(ByVal id_exec As Double)
        Try
            Dim dt As DataTable = New DataTable
            Dim da As New SqlClient.SqlDataAdapter("SELECT sistema,compromissario from tb_execucao where id=@id_exec", conn)
            da.SelectCommand.Parameters.Add("@id_exec", SqlDbType.BigInt).Value = id_exec
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Return MsgBox("Erro ao buscar a CDA")
        End Try
    End Function
    ''' <summary>
    ''' The Seleção column is a constant bit 1, so every row arrives pre-selected. usuario_criador
    ''' comes from the joined tb_execucao row, and the inner join drops entries without a matching
    ''' execution. Rows are ordered by sistema, seqsistema, ano, mes, parcela, cddivida and
    ''' cdsubdivida.
    ''' </summary>
    Public Function BuscaDadosExecucaoDet(ByVal exercicio As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal compromissario As Boolean, ByVal wparcelamentos As Boolean)
        Try
            Dim dt As DataTable = New DataTable
            Dim sqlstring As String = "sELECT CONVERT (BIT,'1') AS Seleção,dt.contribuinte,dt.sistema,dt.seqsistema,dt.ano,dt.mes,dt.parcela,dt.cddivida,dt.cdsubdivida,dt.vencimento,dt.data_geracao,dt.data_inscricao,dt.valor,dt.correcao,dt.multa,dt.juros,dt.valor_sugerido,dt.ano_certidao,dt.numero_certidao,dt.id_execucao,d.usuario AS usuario_criador FROM tb_execucao_debitos_det dt INNER JOIN tb_execucao d ON dt.id_execucao=d.id WHERE dt.ano_certidao=@ano_certidao AND dt.numero_certidao=@numero_certidao AND dt.id_execucao=@id_execucao  ORDER BY dt.sistema,dt.seqsistema,dt.ano,dt.mes,dt.parcela,dt.cddivida,dt.cdsubdivida"
            Dim da As New SqlClient.SqlDataAdapter(sqlstring, conn)
            da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            da.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            Return MsgBox("Erro ao buscar os valores da CDA")
        End Try
    End Function

    ''' <summary>
    ''' Removes, for one entry of one record, the per-tax rows whose tax has a cancellation date in
    ''' tb_cadastro_financeiro_seq, matched on the seven-part entry key plus the tax code. The inner
    ''' join keeps taxes with no cancellation date and taxes with no matching seq row.
    ''' </summary>
    Public Function DeletaTributosCancelados(ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            comando.CommandText = "DELETE tb_execucao_tributos from tb_execucao_tributos as trib INNER JOIN tb_cadastro_financeiro_seq as seq on trib.sistema=seq.sistema and trib.seqsistema=seq.seqsistema and trib.ano=seq.ano and trib.mes=seq.mes and trib.parcela=seq.parcela and trib.cddivida=seq.cddivida and trib.cdsubdivida=seq.cdsubdivida and trib.tributo=seq.tributo where not seq.data_cancelamento is null and trib.id_execucao=@id_execucao and trib.ano_certidao=@ano_certidao and trib.numero_certidao=@numero_certidao and trib.sistema=@sistema and trib.seqsistema=@seqsistema and trib.ano=@ano and trib.mes=@mes and trib.parcela=@parcela and trib.cddivida=@cddivida and trib.cdsubdivida=@cdsubdivida"
            comando.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            comando.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            comando.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' conn is shared by every method; it is opened only when closed and is closed again
            ' after the command, even if a caller had left it open.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' The affected row count is discarded; success is signalled only by the empty string.
            Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
            comando = Nothing
            conn.Close()
            Return ""
        Catch ex As Exception
            Return MsgBox("Erro ao deletar tributo cancelado da CDA")
        End Try
    End Function
    ''' <summary>
    ''' Recomputes correction, fine and interest for each tax row of one entry and writes them back
    ''' with one UPDATE per tax. Unlike AtualizaCertidaoDet, it reads the correction, fine and
    ''' interest switches from the FrmExecucao_AlteracaoDivida checkboxes, so it depends on that
    ''' form's current state.
    ''' </summary>
    Public Function AtualizaTributos(ByVal vencimento As Date, ByVal atualizar As Date, ByVal dt_inscricao As String, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim dados As New DataSet
            ' Reads every tax row of one entry, keyed by certificate, execution and the seven-part
            ' installment key.
            Dim sqlstring As String = "select * from tb_execucao_tributos where id_execucao=@id_execucao and ano_certidao = @ano_certidao and numero_certidao= @numero_certidao and sistema= @sistema and seqsistema= @seqsistema and ano= @ano and mes= @mes and parcela= @parcela and cddivida= @cddivida and cdsubdivida= @cdsubdivida"
            Dim dados_trib As New SqlClient.SqlDataAdapter(sqlstring, conn)
            dados_trib.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            dados_trib.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            dados_trib.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            dados_trib.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dados_trib.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dados_trib.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dados_trib.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dados_trib.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dados_trib.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dados_trib.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' With no tax rows the loop does nothing and the method still returns an empty string.
            dados_trib.Fill(dados)

            Dim data_inscricao As String = dt_inscricao
            Dim tributo As Integer = 0
            Dim valor_antigo As Decimal = 0.0
            Dim valor_corrigido As Decimal = 0.0
            Dim valor_multa As Decimal = 0.0
            Dim valor_juros As Decimal = 0.0
            Dim valor_total As Decimal = 0.0
            Dim dias

            'Percorre tributo a tributo e atualiza seus respectivos valores
            For Each dr As DataRow In dados.Tables(0).Rows
                My.Application.DoEvents()
                ' Each tax is committed separately, so taxes updated before a failure stay updated
                ' when the Catch ends the loop.
                tributo = dr.Item("tributo").ToString
                valor_antigo = dr.Item("valor").ToString
                ' Same due rule as the entry level: only taxes past due with a positive amount are
                ' recalculated; the others have zero correction, fine and interest written back.
                If atualizar > vencimento And valor_antigo > 0 Then
                    'verifica se o lançamento contem correção
                    If FrmExecucao_AlteracaoDivida.ChCorrecao.Checked = True Then
                        valor_corrigido = objGeral.CalculaCorrecao(vencimento, atualizar, valor_antigo)
                        valor_total = valor_antigo + valor_corrigido
                    Else
                        valor_total = valor_antigo
                    End If
                    ' Same weekend shortening as AtualizaCertidaoDet: within two days, a Saturday
                    ' due date loses 2 days and a Sunday due date loses 1.
                    dias = DateDiff(DateInterval.Day, vencimento, atualizar)
                    If dias <= 2 Then
                        Dim dia_semana1 = Weekday(vencimento)
                        If dia_semana1 = FirstDayOfWeek.Sunday Then
                            dias = dias - 1
                        End If
                        If dia_semana1 = FirstDayOfWeek.Saturday Then
                            dias = dias - 2
                        End If
                    End If
                    'Verifica se tem multa
                    If FrmExecucao_AlteracaoDivida.ChMulta.Checked = True Then
                        ' Here the last argument is the corrected total rather than the original
                        ' tax amount.
                        valor_multa = objGeral.CalculaMulta(vencimento, atualizar, valor_total, dias, data_inscricao, 0, valor_total)
                    Else
                        valor_multa = 0.0
                    End If
                    valor_total = valor_total + valor_multa

                    If FrmExecucao_AlteracaoDivida.ChJuros.Checked = True Then
                        ' Same WkAcumulaMulta switch as the entry level: with 1, interest is
                        ' computed on the total before the fine.
                        If Mid$(WkAcumulaMulta, 1, 1) = "1" Then
                            valor_juros = objGeral.CalculaJuros(vencimento, atualizar, valor_total - valor_multa, dias, data_inscricao, 0)
                        Else
                            valor_juros = objGeral.CalculaJuros(vencimento, atualizar, valor_total, dias, data_inscricao, 0)
                        End If
                    Else
                        valor_juros = 0.0
                    End If
                    valor_total = valor_total + valor_juros
                Else
                    dias = 0
                    valor_corrigido = 0.0
                    valor_multa = 0.0
                    valor_juros = 0.0
                    valor_total = valor_antigo
                End If
                ' A new command is built for each tax, and its key includes the tax code, so only
                ' that tax row of the entry changes.
                Dim comando As New SqlClient.SqlCommand("", conn)
                comando.CommandText = "update tb_execucao_tributos set correcao=@correcao,multa=@multa,juros=@juros where id_execucao=@id_execucao and ano_certidao=@ano_certidao and numero_certidao=@numero_certidao and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                comando.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
                comando.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
                comando.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                comando.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                comando.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_corrigido
                comando.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
                comando.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
                comando = Nothing
                ' Closing after each tax means the next iteration reopens the connection.
                conn.Close()
            Next
            Return ""
        Catch ex As Exception
            Return MsgBox("Erro ao deletar tributo cancelado da CDA")
        End Try
    End Function
    'Busca Valores
    Public Function BuscaDebitoExecucaoDet(ByVal exercicio As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal vencimento As Date, ByVal parcela As Integer, ByVal mes As Integer, ByVal ano As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double)
        ' Fetches the stored correction, fine, interest and suggested total of one entry, matched
        ' by record, execution, system and register, period, installment, debt codes, due date
        ' and taxpayer.
        Try
            Dim dt As DataTable = New DataTable
            Dim sqlstring As String = "SELECT dt.correcao,dt.multa,dt.juros,dt.valor_sugerido FROM tb_execucao_debitos_det dt WHERE dt.ano_certidao=@ano_certidao AND dt.numero_certidao=@numero_certidao AND dt.id_execucao=@id_execucao AND ano = @ano AND mes = @mes AND parcela = @parcela AND cddivida = @cddivida AND cdsubdivida = @cdsubdivida AND vencimento = @vencimento AND contribuinte = @contribuinte AND sistema = @sistema AND seqsistema = @seqsistema ORDER BY dt.vencimento DESC"
            Dim da As New SqlClient.SqlDataAdapter(sqlstring, conn)
            da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            da.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.Fill(dt)
            Return dt

        Catch ex As Exception
            Return MsgBox("Erro ao buscar os valores da CDA")
        End Try
    End Function
    'BUSCAR NOME DO CONTRIBUINTE
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim Nomecontribuinte As String = ""
            Dim dt As New DataTable
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(dt)
            ' A missing taxpayer, a null name and any exception all produce an empty string, so
            ' callers cannot tell them apart.
            If dt.Rows.Count > 0 Then
                Dim row As DataRow = dt.Rows(0)
                If Not IsDBNull(row("nome")) Then
                    Nomecontribuinte = (row("nome").ToString)
                End If
            Else
                Nomecontribuinte = ""
            End If
            Return Nomecontribuinte
        Catch ex As Exception
            Return ""
        End Try
    End Function
    'Busca Cidade pelo Codigo
    Public Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim Nomecidade As String = ""
            Dim dt As New DataTable
            Dim da As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(dt)
            ' An unknown code leaves the table empty, so Rows(0) throws and the Catch returns
            ' Erro, the same text as for a database failure.
            Dim row As DataRow = dt.Rows(0)
            If Not IsDBNull(row("cidnome")) Then
                Nomecidade = (row("cidnome").ToString)
            End If
            Return Nomecidade
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    'Busca Estado pelo Codigo
    Public Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim siglaEstado As String = ""
            Dim dt As New DataTable
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(dt)
            ' An unknown code makes Rows(0) throw and the Catch returns Erro, which cannot be told
            ' apart from a real state abbreviation failure.
            Dim row As DataRow = dt.Rows(0)
            If Not IsDBNull(row("estadosigla")) Then
                siglaEstado = (row("estadosigla").ToString)
            End If
            Return siglaEstado
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Restores the header total of one record to its value before the change and returns the
    ''' affected row count. It has no Try, so a failure here escapes even when it is called from
    ''' another method's Catch.
    ''' </summary>
    Public Function ReverterAtualizacao(ByVal valor_antigo As Decimal, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Double)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.CommandText = "UPDATE tb_execucao_debitos SET valor_corrigido = @valor_corrigido WHERE certidao_exercicio = @certidao_exercicio AND certidao_numero = @certidao_numero AND id_execucao = @id_execucao"
        comando.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_antigo
        comando.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = ano_certidao
        comando.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = numero_certidao
        comando.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        ' Opens the connection if needed and closes it afterwards, even if AlterarDebito had left
        ' it open.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
        comando = Nothing
        conn.Close()
        Return linhasAfetadas
    End Function
    ''' <summary>
    ''' Deletes a record's change-log rows written at the given update timestamp and returns how
    ''' many were removed.
    ''' </summary>
    Public Function ReverterInsercao(ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Double, ByVal data_atualizacao As Date)
        Dim comando As New SqlClient.SqlCommand("", conn)
        ' The full date and time is matched, so log rows of earlier changes that day stay.
        comando.CommandText = "DELETE FROM tb_execucao_debitos_ALT WHERE ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao AND id_execucao = @id_execucao AND data_atualizacao = @data_atualizacao"
        comando.Parameters.Add("@data_atualizacao", SqlDbType.DateTime).Value = data_atualizacao
        comando.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
        comando.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
        comando.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
        comando = Nothing
        conn.Close()
        Return linhasAfetadas
    End Function
    'Atualiza o valor da CDA na tabela principal
    Public Function AlterarDebito(ByVal valor_corrigido As Decimal, ByVal certidao_exercicio As Integer, ByVal certidao_numero As Double, ByVal id_execucao As Double)
        ' Sets the header total of one record and returns the affected row count; unlike the
        ' delete and log methods, it leaves the shared connection open after running.
        Try
            Dim sql As String = "UPDATE tb_execucao_debitos SET valor_corrigido = @valor_corrigido WHERE id_execucao = @id_execucao AND certidao_exercicio = @certidao_exercicio AND certidao_numero = @certidao_numero"
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            cmd.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Return cmd.ExecuteNonQuery
        Catch ex As Exception
            Return MsgBox("Erro ao atualizar o débito desta CDA: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Overwrites one entry's amount and components with the given values, stamps dt_atualizacao
    ''' and returns the affected row count. The match includes the due date, so a due date that
    ''' differs from the stored one finds no row and returns 0. The connection is left open.
    ''' </summary>
    Public Function AlterarDebitoDet(ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_sugerido As Decimal, ByVal vencimento As Date, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_atualizacao As Date)
        Try
            Dim sql As String = "UPDATE tb_execucao_debitos_det set valor=@valor, correcao = @correcao, multa = @multa, juros = @juros, valor_sugerido = @valor_sugerido,dt_atualizacao=@dt_atualizacao WHERE id_execucao = @id_execucao AND ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao AND vencimento = @vencimento and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Sent as a Date, so dt_atualizacao keeps no time of day.
            cmd.Parameters.Add("@dt_atualizacao", SqlDbType.Date).Value = data_atualizacao
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Return cmd.ExecuteNonQuery
        Catch ex As Exception
            Return MsgBox("Erro ao atualizar o débito desta CDA: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Leaves the shared connection open after executing, like AlterarDebito.
    ''' </summary>
    Public Function AlterarDataAtualizacao(ByVal idexecucao As Double, ByVal data As Date)
        Dim valor, correcao, multa, juros, valor_sugerido, id_execucao, ano_certidao, numero_certidao, vencimento, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida As Object
        Try
            Dim sql As String = "UPDATE tb_execucao set data_geracao=@data where id=@id"
            Dim cmd As New SqlClient.SqlCommand(sql, conn)
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            cmd.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Clear()
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = idexecucao
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Return cmd.ExecuteNonQuery
        Catch ex As Exception
            Return MsgBox("Erro ao atualizar o débito desta CDA: " & ex.Message)
        End Try
    End Function
    'Insere o valor da CDA na tabela de alteração
    Public Function InserirDebito_Alteracao(ByVal id_execucao As Double, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_sugerido As Decimal, ByVal data_inscricao As Date, ByVal data_geracao As Date, ByVal data_atualizacao As Date, ByVal usuario_atualizacao As Integer, ByVal valor_antigo As Decimal, ByVal usuario_criador As Integer, ByVal status As String)
        ' Writes one change-log row for an entry. The key, amount, dates, users and status come
        ' from the arguments; correction, fine, interest and suggested total are read back from
        ' tb_execucao_debitos_det, so the log holds whatever is stored when this runs. Returns the
        ' inserted row count.
        Try
            Dim cdas As DataTable = BuscaDebitoExecucaoDet(ano_certidao, numero_certidao, id_execucao, vencimento, parcela, mes, ano, cddivida, cdsubdivida, contribuinte, sistema, seqsistema)
            ' With no stored entry, Rows(0) throws, which goes to the Catch and rolls back the
            ' header total.
            Dim cda_row As DataRow = cdas.Rows(0)
            Dim comando As New SqlClient.SqlCommand("", conn)
            comando.CommandText = "INSERT INTO tb_execucao_debitos_alt(data_atualizacao, usuario_atualizacao, ano_certidao, numero_certidao, id_execucao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, correcao, multa, juros, valor_sugerido, vencimento, data_geracao, data_inscricao, usuario_criador, status) VALUES (@data_atualizacao, @usuario_atualizacao, @ano_certidao, @numero_certidao, @id_execucao, @contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @correcao, @multa, @juros, @valor_sugerido, @vencimento, @data_geracao, @data_inscricao, @usuario_criador, @status)"
            ' Stored as DateTime with its time part, which ReverterInsercao matches in full.
            comando.Parameters.Add("@data_atualizacao", SqlDbType.DateTime).Value = data_atualizacao
            comando.Parameters.Add("@usuario_atualizacao", SqlDbType.Int).Value = usuario_atualizacao
            comando.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            comando.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            comando.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            ' These four values come from the stored row, not from the correcao, multa, juros and
            ' valor_sugerido arguments.
            comando.Parameters.Add("@correcao", SqlDbType.Decimal).Value = cda_row.Item("correcao")
            comando.Parameters.Add("@multa", SqlDbType.Decimal).Value = cda_row.Item("multa")
            comando.Parameters.Add("@juros", SqlDbType.Decimal).Value = cda_row.Item("juros")
            comando.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = cda_row.Item("valor_sugerido")
            comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            comando.Parameters.Add("@data_geracao", SqlDbType.Date).Value = data_geracao
            comando.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            comando.Parameters.Add("@usuario_criador", SqlDbType.Int).Value = usuario_criador
            comando.Parameters.Add("@status", SqlDbType.VarChar).Value = status
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
            comando = Nothing
            conn.Close()
            Return linhasAfetadas
        Catch ex As Exception
            ' Restores the header total set earlier by AlterarDebito to valor_antigo; the entry
            ' row itself is not restored here.
            ReverterAtualizacao(valor_antigo, ano_certidao, numero_certidao, id_execucao)
            Return MsgBox("Nao foi possível atualizar a CDA " & numero_certidao & "/" & ano_certidao & ". Erro: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Deletes one entry of a record, matched on taxpayer and the full seven-part key but not on
    ''' due date, and returns the deleted row count; 0 means nothing matched and is not treated as
    ''' an error.
    ''' </summary>
    Public Function ExluirDebito(ByVal id_execucao As Double, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor_antigo As Decimal, ByVal data_atualizacao As Date)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            comando.CommandText = "DELETE FROM tb_execucao_debitos_det WHERE id_execucao = @id_execucao AND ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao AND contribuinte = @contribuinte AND sistema  = @sistema AND seqsistema = @seqsistema AND ano = @ano AND mes = @mes AND parcela = @parcela AND cddivida = @cddivida AND cdsubdivida = @cdsubdivida"
            comando.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            comando.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            comando.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
            comando = Nothing
            conn.Close()
            Return linhasAfetadas
        Catch ex As Exception
            ' Undoes both earlier steps of the change, the header total first and then the log
            ' rows written at data_atualizacao, before reporting the failure.
            ReverterAtualizacao(valor_antigo, ano_certidao, numero_certidao, id_execucao)
            ReverterInsercao(ano_certidao, numero_certidao, id_execucao, data_atualizacao)
            Return MsgBox("Não foi possível atualizar a CDA " & numero_certidao & ". Erro: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Detaches the financial installment from the record by nulling its certificate year and
    ''' number rather than deleting it; a failure only shows a message and is not rolled back.
    ''' </summary>
    Public Function ExluirFinanceiro(ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor_antigo As Decimal, ByVal data_atualizacao As Date)
        Try
            Dim comando As New SqlClient.SqlCommand("", conn)
            ' Only the link columns change and the financial row keeps its amounts; once detached,
            ' the row no longer matches, so a repeated call affects 0 rows.
            comando.CommandText = "update tb_cadastro_financeiro set ano_certidao=null,numero_certidao=null  WHERE ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao AND contribuinte = @contribuinte AND sistema  = @sistema AND seqsistema = @seqsistema AND ano = @ano AND mes = @mes AND parcela = @parcela AND cddivida = @cddivida AND cdsubdivida = @cdsubdivida"

            comando.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            comando.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim linhasAfetadas As Integer = comando.ExecuteNonQuery
            comando = Nothing
            conn.Close()
            Return linhasAfetadas
        Catch ex As Exception
            Return MsgBox("erro na exclusao do financeiro! cda: " & numero_certidao & ". Erro: " & ex.Message)
        End Try
    End Function
End Class
