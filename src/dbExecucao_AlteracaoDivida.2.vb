' Reads, recalculates and rewrites the debt records of a CDA that belongs to an execution, all
' through the shared SQL connection conn. AtualizaCertidaoDet loads the detail rows, recomputes
' correction, fine and interest in memory and binds the result to the form's grid.
' AtualizaTributos does the same work for each tributo of one installment and writes it to the
' database. AlterarDebito, AlterarDebitoDet, InserirDebito_Alteracao and ExluirDebito change the
' stored data. ReverterAtualizacao and ReverterInsercao undo those changes, using the old header
' value and the exact data_atualizacao timestamp the caller kept. Most failures show a MsgBox and
' return its result in place of data.
Imports System.Data.SqlClient

''' <summary>
''' Holds no state of its own apart from objGeral. Every query runs on the shared conn, which each
''' writing method opens only when it finds it closed.
''' </summary>
Public Class dbExecucao_AlteracaoDivida
    ''' <summary>
    ''' Supplies every amount calculation and the discount-cancellation check used below, so the
    ''' figures shown and stored depend on it.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Recomputes the amounts of each detail row of one CDA and execution as of dt_referencia and
    ''' shows them in FrmExecucao_AlteracaoDivida's grid. Nothing is written to the database. The
    ''' new figures live only in the returned rows that feed the grid. The result is "" on success
    ''' and "Erro" if anything throws, including a failed load or a failed calculation.
    ''' </summary>
    Public Function AtualizaCertidaoDet(ByVal exercicio As Integer, ByVal cda As Integer, ByVal id_exec As Integer, ByVal dt_referencia As Date, ByVal ch_correcao As Boolean, ByVal ch_multa As Boolean, ByVal ch_juros As Boolean, ByVal wparcelamento As Boolean)
        Try
            ' Passes False for compromissario, and wparcelamento is handed on unchanged. If the
            ' load fails, the value returned is not a DataTable, so this assignment throws and the
            ' method returns "Erro".
            Dim tab_debitos As DataTable = BuscaDadosExecucaoDet(exercicio, cda, id_exec, False, wparcelamento)

            ' dr_referencia carries the same date as dt_referencia. The calculations receive
            ' dr_referencia, while the overdue test below compares against dt_referencia.
            Dim dr_referencia As Date = dt_referencia
            Dim dr_dias_atraso As Integer = 0
            Dim dr_valor_correcao As Decimal = 0
            Dim dr_valor_multa As Decimal = 0
            Dim dr_valor_juros As Decimal = 0
            Dim dr_valor_debito As Decimal = 0
            Dim dr_valor As Decimal = 0
            Dim dr_vencimento As Date
            Dim dr_data_inscricao As String = ""
            Dim sistema As Integer = 0
            Dim seqsistema As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0
            ' Declared outside the loop but reassigned on every path inside the cddivida block, so
            ' no row picks up a value left over from an earlier row.
            Dim desconto_parcelamento As Decimal = 0


            ' Each DataRow is edited in place. The grid later shows these edited values, while the
            ' database still holds the old ones until the caller saves them.
            For Each oDr As DataRow In tab_debitos.Rows
                ' Lets the form repaint and handle input between rows during a long recalculation.
                ' It also means other UI events can run while the loop is still partway through
                ' the rows.
                My.Application.DoEvents()

                sistema = oDr("sistema")
                seqsistema = oDr("seqsistema")
                ano = oDr("ano")
                mes = oDr("mes")
                parcela = oDr("parcela")
                cddivida = oDr("cddivida")
                cdsubdivida = oDr("cdsubdivida")

                ' A DBNull in vencimento, valor or data_inscricao makes these conversions throw,
                ' which ends the whole method with "Erro".
                dr_vencimento = CDate(oDr("vencimento"))
                dr_valor = oDr("valor")
                dr_data_inscricao = oDr("data_inscricao")
                ' Only rows that are past due and have a positive value are recalculated. For
                ' example, vencimento equal to dt_referencia, or valor 0, goes to the Else branch,
                ' and that row keeps the correcao, multa, juros and valor_sugerido loaded from the
                ' database.
                If dt_referencia > dr_vencimento And dr_valor > 0 Then
                    'calcula correção
                    If ch_correcao = True Then

                        ' Correction is computed on the original valor over the period from the
                        ' due date to the reference date. The running debt becomes valor plus
                        ' correction.
                        dr_valor_correcao = objGeral.CalculaCorrecao(dr_vencimento, dr_referencia, dr_valor)
                        oDr("correcao") = dr_valor_correcao
                        dr_valor_debito = dr_valor + dr_valor_correcao

                    Else
                        ' ch_correcao is the same for every row, so when it is False
                        ' dr_valor_correcao is never computed and stays 0. Every row then gets
                        ' correcao 0.
                        oDr("correcao") = dr_valor_correcao
                        dr_valor_debito = dr_valor
                    End If


                    ' Counts calendar days from the due date to the reference date. For example,
                    ' due 10th and referenced 15th gives 5.
                    dr_dias_atraso = DateDiff(DateInterval.Day, dr_vencimento, dr_referencia)
                    ' Gives a short weekend grace using Weekday's default Sunday = 1 and Saturday
                    ' = 7. For example, a due date on Saturday referenced on Monday gives 2 - 2 =
                    ' 0 days late, and one on Sunday referenced on Monday gives 1 - 1 = 0.
                    If dr_dias_atraso <= 2 Then
                        Dim dia_semana As Integer = Weekday(dr_vencimento)

                        If dia_semana = 1 Then
                            dr_dias_atraso = dr_dias_atraso - 1
                        End If

                        If dia_semana = 7 Then
                            dr_dias_atraso = dr_dias_atraso - 2
                        End If

                    End If
                    If ch_multa = True Then


                        ' The fine is computed on the running debt, which is valor plus correction
                        ' when correction is on. The original valor is also passed as the last
                        ' argument, and the adjusted day count is passed as well.
                        dr_valor_multa = objGeral.CalculaMulta(dr_vencimento, dr_referencia, dr_valor_debito, dr_dias_atraso, dr_data_inscricao, 0, dr_valor)

                        oDr("multa") = dr_valor_multa
                    Else
                        dr_valor_multa = 0
                        oDr("multa") = dr_valor_multa

                    End If
                    ' From here the running debt includes the fine, which matters for the interest
                    ' base chosen below.
                    dr_valor_debito = dr_valor_debito + dr_valor_multa

                    If ch_juros = True Then

                        ' The first character of WkAcumulaMulta decides whether interest is
                        ' computed on the debt without the fine. For example, with valor 100,
                        ' correcao 10 and multa 2, the base is 110 when the flag is "1" and 112
                        ' otherwise.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then

                            dr_valor_juros = objGeral.CalculaJuros(dr_vencimento, dr_referencia, dr_valor_debito - dr_valor_multa, dr_dias_atraso, dr_data_inscricao, 0)
                            oDr("juros") = dr_valor_juros
                        Else
                            dr_valor_juros = objGeral.CalculaJuros(dr_vencimento, dr_referencia, dr_valor_debito, dr_dias_atraso, dr_data_inscricao, 0)
                            oDr("juros") = dr_valor_juros

                        End If
                    Else
                        dr_valor_juros = 0
                        oDr("juros") = dr_valor_juros

                    End If

                    ' The installment-discount lookup runs only for rows with a positive cddivida.
                    ' Other rows skip it, so their interest is never increased.
                    If cddivida > 0 Then
                        Dim wdesconto_parcel As New DataSet
                        ' Issues one query per qualifying row against tb_cadastro_financeiro,
                        ' keyed by the full installment identity of the row.
                        Dim dcta As New SqlClient.SqlDataAdapter("Select desconto_parcelamento from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida ", conn)
                        dcta.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                        dcta.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                        dcta.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                        dcta.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        dcta.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                        dcta.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                        dcta.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                        dcta.Fill(wdesconto_parcel)
                        If wdesconto_parcel.Tables(0).Rows.Count > 0 Then

                            With wdesconto_parcel.Tables(0).Rows(0)
                                If Not IsDBNull(.Item("desconto_parcelamento")) Then
                                    ' The value goes through its string form into the Decimal
                                    ' variable, so it relies on the implicit string-to-Decimal
                                    ' conversion.
                                    desconto_parcelamento = .Item("desconto_parcelamento").ToString
                                Else
                                    desconto_parcelamento = 0
                                End If
                            End With
                        Else
                            desconto_parcelamento = 0
                        End If
                        ' A discount counts only when it is positive and
                        ' objGeral.VerificaCancelamentoDesconto answers "S" for this debt at the
                        ' reference date. In that case the discount is added back into the
                        ' interest. For example, juros 5 and desconto_parcelamento 3 give juros 8.
                        If desconto_parcelamento > 0 Then
                            If objGeral.VerificaCancelamentoDesconto(sistema, seqsistema, cddivida, cdsubdivida, dr_referencia) = "S" Then
                                dr_valor_juros = dr_valor_juros + desconto_parcelamento
                                oDr("juros") = dr_valor_juros


                            End If
                        End If

                    End If


                    ' valor_sugerido is valor + correcao + multa + juros, with any cancelled
                    ' discount already inside juros. For example, 100 + 10 + 2 + 8 gives 120.
                    dr_valor_debito = dr_valor_debito + dr_valor_juros
                    oDr("valor_sugerido") = dr_valor_debito

                Else
                    ' These resets affect only the local variables. The row's own amount columns
                    ' are left exactly as loaded.
                    dr_dias_atraso = 0
                    dr_valor_correcao = 0
                    dr_valor_multa = 0
                    dr_valor_juros = 0

                    dr_valor_debito = dr_valor
                End If
            Next

            ' Binds the edited table directly, so the grid shows the recalculated values and the
            ' Seleção flags the user toggles stay in these same rows.
            FrmExecucao_AlteracaoDivida.GridConsulta.DataSource = tab_debitos
            FrmExecucao_AlteracaoDivida.GridConsulta.DataMember = tab_debitos.ToString
            FrmExecucao_AlteracaoDivida.GridView1.ClearColumnsFilter()
            FrmExecucao_AlteracaoDivida.GridView1.OptionsFind.ClearFindOnClose = True
            FrmExecucao_AlteracaoDivida.GridView1.OptionsView.ColumnAutoWidth = False

            ' Column 0 is the Seleção bit column from the query. It is the only column made
            ' editable, so the user can untick rows.
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).Caption = "Seleciona"
            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).Width = 80

            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).Visible = True

            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).OptionsColumn.AllowEdit = True

            FrmExecucao_AlteracaoDivida.GridView1.Columns(0).OptionsFilter.AllowAutoFilter = False

            ' These indexes follow the SELECT order in BuscaDadosExecucaoDet: 1 contribuinte, 2
            ' sistema, 3 seqsistema, 4 ano, 5 mes, 6 parcela, 7 cddivida, 8 cdsubdivida, 9
            ' vencimento, 10 data_geracao, 11 data_inscricao, 12 valor, 13 correcao, 14 multa, 15
            ' juros, 16 valor_sugerido, 17 ano_certidao, 18 numero_certidao, 19 id_execucao and 20
            ' usuario_criador. Reordering that query shifts every setting here.
            FrmExecucao_AlteracaoDivida.GridView1.Columns(1).Width = 70
            FrmExecucao_AlteracaoDivida.GridView1.Columns(2).Width = 55
            FrmExecucao_AlteracaoDivida.GridView1.Columns(3).Width = 70
            FrmExecucao_AlteracaoDivida.GridView1.Columns(4).Width = 50
            FrmExecucao_AlteracaoDivida.GridView1.Columns(5).Width = 50
            FrmExecucao_AlteracaoDivida.GridView1.Columns(6).Width = 60
            FrmExecucao_AlteracaoDivida.GridView1.Columns(7).Width = 30
            ' Short captions keep the 30-pixel columns for cddivida and cdsubdivida readable.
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

            ' Makes columns 1 through 19 read-only, so every figure in them, recalculated or
            ' loaded, can only be changed through code.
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
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Returns the header row or rows of one CDA from tb_execucao_debitos, including contributor
    ''' and address fields. Rows with a data_exclusao set are left out. On any error it shows a
    ''' message and returns the MsgBox result instead of a DataTable, so callers must not assume a
    ''' table comes back.
    ''' </summary>
    Public Function BuscaDadosExecucao(ByVal exercicio As Integer, ByVal numero As Double)
        Try
            Dim wsql As New DataTable
            Dim da As New SqlClient.SqlDataAdapter("SELECT id_execucao, contribuinte, valor_corrigido, " +
                                                   "cpf_cnpj, rg_inscrestadual, endereco, bairro, complemento, cidade, estado, cep, setor, quadra, lote " +
                                                   "FROM tb_execucao_debitos " +
                                                   "WHERE certidao_exercicio=@exercicio " +
                                                   "AND certidao_numero=@cda and tb_execucao_debitos.data_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' The CDA number arrives as a Double and is sent as BigInt.
            da.SelectCommand.Parameters.Add("@cda", SqlDbType.BigInt).Value = numero
            da.Fill(wsql)
            Return wsql
        Catch ex As Exception
            Return MsgBox("Erro ao buscar a CDA")
        End Try
    End Function
    ''' <summary>
    ''' Returns sistema and compromissario of the tb_execucao row with the given id, or an empty
    ''' table when no row matches. On error it returns the MsgBox result.
    ''' </summary>
    Public Function BuscaExecucao(ByVal id_exec As Double)
        Try
            Dim wsql As New DataTable
            Dim da As New SqlClient.SqlDataAdapter("SELECT sistema,compromissario from tb_execucao where id=@id_exec", conn)
            da.SelectCommand.Parameters.Add("@id_exec", SqlDbType.BigInt).Value = id_exec
            da.Fill(wsql)
            Return wsql
        Catch ex As Exception
            Return MsgBox("Erro ao buscar a CDA")
        End Try
    End Function
    ''' <summary>
    ''' Loads every detail debt row of one CDA and execution, joined to tb_execucao to get the
    ''' creating user. The rows come back sorted by their installment key. AtualizaCertidaoDet
    ''' indexes grid columns by this SELECT's order, and compromissario and wparcelamentos take no
    ''' part in the query.
    ''' </summary>
    Public Function BuscaDadosExecucaoDet(ByVal exercicio As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal compromissario As Boolean, ByVal wparcelamentos As Boolean)
        Try
            Dim wsql As New DataTable

            ' CONVERT(BIT,'1') adds the Seleção column with every row ticked at first, and it
            ' becomes grid column 0.
            Dim da As New SqlClient.SqlDataAdapter("sELECT CONVERT (BIT,'1') AS Seleção," +
                                                    "dt.contribuinte," +
                                                   "dt.sistema,dt.seqsistema,dt.ano,dt.mes,dt.parcela,dt.cddivida,dt.cdsubdivida,dt.vencimento,dt.data_geracao," +
                                                   "dt.data_inscricao,dt.valor,dt.correcao,dt.multa,dt.juros,dt.valor_sugerido," +
                                                   "dt.ano_certidao,dt.numero_certidao,dt.id_execucao," +
                                                   "d.usuario AS usuario_criador " +
                                                   "FROM tb_execucao_debitos_det dt " +
                                                   "INNER JOIN tb_execucao d ON dt.id_execucao=d.id " +
                                                   "WHERE dt.ano_certidao=@ano_certidao AND dt.numero_certidao=@numero_certidao AND dt.id_execucao=@id_execucao " +
                                                   " ORDER BY dt.sistema,dt.seqsistema,dt.ano,dt.mes,dt.parcela,dt.cddivida,dt.cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            da.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao

            da.Fill(wsql)

            Return wsql
        Catch ex As Exception
            ' On failure the caller receives the MsgBox result rather than a table.
            Return MsgBox("Erro ao buscar os valores da CDA")
        End Try

    End Function
    ''' <summary>
    ''' Removes the tb_execucao_tributos rows of one installment of a CDA whose matching
    ''' tb_cadastro_financeiro_seq entry has a data_cancelamento. Tributes that are not cancelled
    ''' stay. Returns "" on success, or the MsgBox result on error.
    ''' </summary>
    Public Function DeletaTributosCancelados(ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal sistema As Integer, ByVal seqsistema As Double,
                                             ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try


            Dim cmd_del As New SqlCommand("", conn)
            ' The join pairs each tributo row with its sequence row on the full installment key
            ' plus tributo. Only pairs whose sequence row is cancelled are deleted, and a tributo
            ' with no sequence row is never deleted.
            cmd_del.CommandText = "DELETE tb_execucao_tributos from tb_execucao_tributos as trib " +
                                  "INNER JOIN tb_cadastro_financeiro_seq as seq on trib.sistema=seq.sistema and trib.seqsistema=seq.seqsistema and trib.ano=seq.ano " +
                                  "and trib.mes=seq.mes and trib.parcela=seq.parcela and trib.cddivida=seq.cddivida and trib.cdsubdivida=seq.cdsubdivida and trib.tributo=seq.tributo " +
                                  "where not seq.data_cancelamento is null and trib.id_execucao=@id_execucao and trib.ano_certidao=@ano_certidao and trib.numero_certidao=@numero_certidao and trib.sistema=@sistema " +
                                  "and trib.seqsistema=@seqsistema and trib.ano=@ano and trib.mes=@mes and trib.parcela=@parcela and trib.cddivida=@cddivida and trib.cdsubdivida=@cdsubdivida"
            cmd_del.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd_del.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd_del.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd_del.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd_del.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

            cmd_del.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd_del.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd_del.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_del.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd_del.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            ' Opens the shared connection only when it is closed and closes it after the delete.
            ' If a caller had the connection open already, it finds it closed afterwards.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim resposta As Integer = cmd_del.ExecuteNonQuery()
            cmd_del = Nothing
            conn.Close()
            Return ""
        Catch ex As Exception
            Return MsgBox("Erro ao deletar tributo cancelado da CDA")
        End Try
    End Function
    ''' <summary>
    ''' Recomputes correction, fine and interest for every tributo of one installment from
    ''' vencimento to atualizar and writes them back to tb_execucao_tributos. Which parts are
    ''' computed comes from the form's ChCorrecao, ChMulta and ChJuros checkboxes, not from
    ''' parameters. Returns "" on success, or the MsgBox result if any step throws, and rows updated
    ''' before the failure stay updated.
    ''' </summary>
    Public Function AtualizaTributos(ByVal vencimento As Date, ByVal atualizar As Date, ByVal dt_inscricao As String, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal sistema As Integer, ByVal seqsistema As Double,
                                             ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim wtrib As New DataSet
            Dim sqlTrs As String

            sqlTrs = "select * from tb_execucao_tributos where id_execucao=@id_execucao and ano_certidao = @ano_certidao and numero_certidao= @numero_certidao and sistema= @sistema and seqsistema= @seqsistema and ano= @ano and mes= @mes and parcela= @parcela and cddivida= @cddivida and cdsubdivida= @cdsubdivida"
            Dim dcta As New SqlClient.SqlDataAdapter(sqlTrs, conn)
            dcta.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            dcta.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            dcta.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            dcta.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dcta.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dcta.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dcta.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dcta.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dcta.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dcta.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Loads all tributo rows of the installment. An installment with no tributes leaves
            ' the loop empty and the method returns "" without writing.
            dcta.Fill(wtrib)


            Dim dr_data_inscricao As String = dt_inscricao
            Dim dr_dias_atraso, wtributo As Integer
            Dim wtributor_valor, wdr_valor_correcao, wdr_valor_multa, wdr_valor_juros, wdr_valor_debito As Decimal
            wtributo = 0
            wtributor_valor = 0
            wdr_valor_correcao = 0
            wdr_valor_multa = 0
            wdr_valor_juros = 0
            wdr_valor_debito = 0
            ' Each tributo is computed and then written straight away, so there is one UPDATE per
            ' row.
            For Each oDr As DataRow In wtrib.Tables(0).Rows
                My.Application.DoEvents()
                ' Converts through ToString into Integer and Decimal, so a DBNull becomes an empty
                ' string and makes the conversion throw.
                wtributo = oDr("tributo").ToString
                wtributor_valor = oDr("valor").ToString
                ' Applies the same overdue rule as AtualizaCertidaoDet: the update date must be
                ' after the due date and the tributo value must be positive.
                If atualizar > vencimento And wtributor_valor > 0 Then

                    If FrmExecucao_AlteracaoDivida.ChCorrecao.Checked = True Then

                        wdr_valor_correcao = objGeral.CalculaCorrecao(vencimento, atualizar, wtributor_valor)
                        wdr_valor_debito = wtributor_valor + wdr_valor_correcao
                    Else
                        wdr_valor_debito = wtributor_valor
                    End If
                    ' Uses the same weekend grace as AtualizaCertidaoDet. For example, a Saturday
                    ' due date with an update two days later gives 0 days late.
                    dr_dias_atraso = DateDiff(DateInterval.Day, vencimento, atualizar)
                    If dr_dias_atraso <= 2 Then
                        Dim dia_semana As Integer = Weekday(vencimento)

                        If dia_semana = 1 Then
                            dr_dias_atraso = dr_dias_atraso - 1
                        End If

                        If dia_semana = 7 Then
                            dr_dias_atraso = dr_dias_atraso - 2
                        End If

                    End If
                    If FrmExecucao_AlteracaoDivida.ChMulta.Checked = True Then
                        ' Here the running debt, valor plus any correction, is passed both as the
                        ' base and as the last argument.
                        wdr_valor_multa = objGeral.CalculaMulta(vencimento, atualizar, wdr_valor_debito, dr_dias_atraso, dr_data_inscricao, 0, wdr_valor_debito)
                    Else
                        wdr_valor_multa = 0
                    End If
                    wdr_valor_debito = wdr_valor_debito + wdr_valor_multa
                    If FrmExecucao_AlteracaoDivida.ChJuros.Checked = True Then

                        ' The same WkAcumulaMulta switch as in AtualizaCertidaoDet: "1" leaves the
                        ' fine out of the interest base.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then

                            wdr_valor_juros = objGeral.CalculaJuros(vencimento, atualizar, wdr_valor_debito - wdr_valor_multa, dr_dias_atraso, dr_data_inscricao, 0)
                        Else
                            wdr_valor_juros = objGeral.CalculaJuros(vencimento, atualizar, wdr_valor_debito, dr_dias_atraso, dr_data_inscricao, 0)


                        End If
                    Else
                        wdr_valor_juros = 0
                    End If

                    wdr_valor_debito = wdr_valor_debito + wdr_valor_juros

                Else
                    ' Unlike the certidão loop, a tributo that is not overdue still reaches the
                    ' UPDATE below, so its stored correcao, multa and juros are overwritten with
                    ' 0.
                    dr_dias_atraso = 0
                    wdr_valor_correcao = 0
                    wdr_valor_multa = 0
                    wdr_valor_juros = 0
                    wdr_valor_debito = wtributor_valor
                End If

                ' The update is keyed by the installment plus tributo and touches only correcao,
                ' multa and juros. The tributo's valor is left alone.
                Dim cmd_upd_tributos As New SqlCommand("", conn)
                cmd_upd_tributos.CommandText = "update tb_execucao_tributos set correcao=@correcao,multa=@multa,juros=@juros where id_execucao=@id_execucao and ano_certidao=@ano_certidao and numero_certidao=@numero_certidao and sistema=@sistema " +
               "and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                cmd_upd_tributos.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
                cmd_upd_tributos.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
                cmd_upd_tributos.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
                cmd_upd_tributos.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd_upd_tributos.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema

                cmd_upd_tributos.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd_upd_tributos.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd_upd_tributos.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd_upd_tributos.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cmd_upd_tributos.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cmd_upd_tributos.Parameters.Add("@tributo", SqlDbType.Int).Value = wtributo
                cmd_upd_tributos.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wdr_valor_correcao
                cmd_upd_tributos.Parameters.Add("@multa", SqlDbType.Decimal).Value = wdr_valor_multa
                cmd_upd_tributos.Parameters.Add("@juros", SqlDbType.Decimal).Value = wdr_valor_juros


                ' The connection is opened and closed around each row's update.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim resposta5 As Integer = cmd_upd_tributos.ExecuteNonQuery()
                cmd_upd_tributos = Nothing
                conn.Close()


            Next

            Return ""
        Catch ex As Exception
            Return MsgBox("Erro ao deletar tributo cancelado da CDA")
        End Try

    End Function
    ''' <summary>
    ''' Returns the stored correcao, multa, juros and valor_sugerido of one detail debt, newest due
    ''' date first. InserirDebito_Alteracao logs the first row, so these are the amounts stored at
    ''' the moment of the call. On error it returns the MsgBox result.
    ''' </summary>
    Public Function BuscaDebitoExecucaoDet(ByVal exercicio As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Integer, ByVal vencimento As Date, ByVal parcela As Integer, ByVal mes As Integer, ByVal ano As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double)
        Try
            Dim wsql As New DataTable
            ' Besides the installment key with its sistema and seqsistema, a row must also match
            ' the due date and the contribuinte.
            Dim sql As New SqlClient.SqlDataAdapter("SELECT dt.correcao,dt.multa,dt.juros,dt.valor_sugerido FROM tb_execucao_debitos_det dt WHERE dt.ano_certidao=@ano_certidao AND dt.numero_certidao=@numero_certidao AND dt.id_execucao=@id_execucao AND ano = @ano AND mes = @mes AND parcela = @parcela AND cddivida = @cddivida AND cdsubdivida = @cdsubdivida AND vencimento = @vencimento AND contribuinte = @contribuinte AND sistema = @sistema AND seqsistema = @seqsistema ORDER BY dt.vencimento DESC", conn)
            sql.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = exercicio
            sql.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            sql.SelectCommand.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            ' Sent as SqlDbType.Date, so only the date part of vencimento takes part in the match.
            sql.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento

            sql.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sql.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sql.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sql.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sql.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sql.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sql.Fill(wsql)
            Return wsql
        Catch ex As Exception
            Return MsgBox("Erro ao buscar os valores da CDA")
        End Try
    End Function
    ''' <summary>
    ''' Returns the contributor's name for a code. No matching row, a null nome or any error all
    ''' give "".
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Dim nome_contribuinte As String = ""
        Try
            Dim wsql As New DataTable
            Dim sql As New SqlClient.SqlDataAdapter("Select nome from tb_contribuinte where codigo = @contribuinte", conn)
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sql.Fill(wsql)

            ' When several rows share the code, only the first one read is used.
            If wsql.Rows.Count > 0 Then
                With wsql.Rows(0)
                    If Not IsDBNull(.Item("nome")) Then
                        nome_contribuinte = .Item("nome").ToString
                    Else
                    End If
                End With
            Else
                nome_contribuinte = ""
            End If

        Catch ex As Exception
            Return ""
        End Try
        Return nome_contribuinte
    End Function
    ''' <summary>
    ''' Returns the city name for a code, or "" when the column is null. With no matching row,
    ''' Rows(0) throws and the result is "Erro".
    ''' </summary>
    Public Function BuscaCidade(ByVal codigo As Integer)
        Dim nome_cidade As String = ""
        Try
            Dim wsql As New DataTable
            Dim sql As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            sql.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sql.Fill(wsql)

            With wsql.Rows(0)
                If Not IsDBNull(.Item("cidnome")) Then
                    nome_cidade = .Item("cidnome").ToString
                Else

                End If

            End With
        Catch ex As Exception
            Return "Erro"
        End Try
        Return nome_cidade
    End Function
    ''' <summary>
    ''' Returns the state abbreviation for a code, or "" when the column is null. With no matching
    ''' row, Rows(0) throws and the result is "Erro".
    ''' </summary>
    Public Function BuscaEstado(ByVal codigo As Integer)
        Dim nome_estado As String = ""
        Try
            Dim wsql As New DataTable
            Dim sql As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            sql.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sql.Fill(wsql)

            With wsql.Rows(0)
                If Not IsDBNull(.Item("estadosigla")) Then
                    nome_estado = .Item("estadosigla").ToString
                Else

                End If

            End With
        Catch ex As Exception
            Return "Erro"
        End Try
        Return nome_estado
    End Function
    ''' <summary>
    ''' Puts valor_corrigido of a CDA header back to valor_antigo and returns the number of rows
    ''' changed. It has no Try, so a database error goes straight to the caller. When called from a
    ''' Catch block, that error leaves the Catch.
    ''' </summary>
    Public Function ReverterAtualizacao(ByVal valor_antigo As Decimal, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Double)
        Dim cmd_upd_debito As New SqlCommand("", conn)
        cmd_upd_debito.CommandText = "UPDATE tb_execucao_debitos SET valor_corrigido = @valor_corrigido WHERE certidao_exercicio = @certidao_exercicio AND certidao_numero = @certidao_numero AND id_execucao = @id_execucao"
        cmd_upd_debito.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_antigo
        cmd_upd_debito.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = ano_certidao
        cmd_upd_debito.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = numero_certidao
        cmd_upd_debito.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao

        ' Opens the connection when needed and always closes it afterwards, even if the caller had
        ' it open.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim resposta As Integer = cmd_upd_debito.ExecuteNonQuery()
        cmd_upd_debito = Nothing
        conn.Close()

        Return resposta
    End Function

    ''' <summary>
    ''' Deletes the change-log rows written by InserirDebito_Alteracao for one CDA and execution and
    ''' returns how many went. It has no Try, so errors reach the caller.
    ''' </summary>
    Public Function ReverterInsercao(ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Double, ByVal data_atualizacao As Date)
        Dim cmd_del As New SqlCommand("", conn)
        ' The filter matches data_atualizacao with its full date and time, as stored by
        ' InserirDebito_Alteracao, so only the log rows of this CDA and execution written at
        ' that moment are deleted.
        cmd_del.CommandText = "DELETE FROM tb_execucao_debitos_ALT WHERE ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao AND id_execucao = @id_execucao AND data_atualizacao = @data_atualizacao"
        cmd_del.Parameters.Add("@data_atualizacao", SqlDbType.DateTime).Value = data_atualizacao
        cmd_del.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
        cmd_del.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
        cmd_del.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim resposta As Integer = cmd_del.ExecuteNonQuery()
        cmd_del = Nothing
        conn.Close()

        Return resposta

    End Function
    ''' <summary>
    ''' Sets the new valor_corrigido on the CDA header and returns the affected row count, or the
    ''' MsgBox result on error. Its counterpart ReverterAtualizacao needs the old value, which the
    ''' caller must keep.
    ''' </summary>
    Public Function AlterarDebito(ByVal valor_corrigido As Decimal, ByVal certidao_exercicio As Integer, ByVal certidao_numero As Double, ByVal id_execucao As Double)
        Try
            Dim sql As String = "UPDATE tb_execucao_debitos SET valor_corrigido = @valor_corrigido WHERE id_execucao = @id_execucao AND certidao_exercicio = @certidao_exercicio " +
                "AND certidao_numero = @certidao_numero"
            Dim cmd_upd_debito As New SqlCommand(sql, conn)
            cmd_upd_debito.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
            cmd_upd_debito.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd_upd_debito.Parameters.Add("@certidao_exercicio", SqlDbType.Int).Value = certidao_exercicio
            cmd_upd_debito.Parameters.Add("@certidao_numero", SqlDbType.BigInt).Value = certidao_numero

            ' The connection is not closed here, so the next method that checks conn.State finds
            ' it open.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim resposta As Integer = cmd_upd_debito.ExecuteNonQuery()
            Return resposta

        Catch ex As Exception

            Return MsgBox("Erro ao atualizar o débito desta CDA: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Writes the new amounts and the update date to one detail debt and returns the affected row
    ''' count, which is 0 when nothing matches, or the MsgBox result on error.
    ''' </summary>
    Public Function AlterarDebitoDet(ByVal valor As Decimal, ByVal correcao As Decimal, ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_sugerido As Decimal,
                                     ByVal vencimento As Date, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal id_execucao As Double,
                                     ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                     ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_atualizacao As Date)
        Try
            ' vencimento is part of the WHERE clause, so a row is found only under its current due
            ' date, and this update cannot change the due date.
            Dim sql As String = "UPDATE tb_execucao_debitos_det set valor=@valor, correcao = @correcao, multa = @multa, juros = @juros, valor_sugerido = @valor_sugerido,dt_atualizacao=@dt_atualizacao WHERE id_execucao = @id_execucao AND ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao AND vencimento = @vencimento and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Dim cmd_upd_debito As New SqlCommand(sql, conn)
            cmd_upd_debito.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd_upd_debito.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd_upd_debito.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd_upd_debito.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd_upd_debito.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            cmd_upd_debito.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd_upd_debito.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd_upd_debito.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd_upd_debito.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd_upd_debito.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd_upd_debito.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd_upd_debito.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd_upd_debito.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd_upd_debito.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_upd_debito.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd_upd_debito.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Sent as SqlDbType.Date, so dt_atualizacao keeps only the date, while the log table
            ' keeps the full timestamp.
            cmd_upd_debito.Parameters.Add("@dt_atualizacao", SqlDbType.Date).Value = data_atualizacao

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim resposta As Integer = cmd_upd_debito.ExecuteNonQuery()
            Return resposta

        Catch ex As Exception

            Return MsgBox("Erro ao atualizar o débito desta CDA: " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Sets data_geracao of the tb_execucao row whose id is idexecucao and returns the affected row
    ''' count, or the MsgBox result on error.
    ''' </summary>
    Public Function AlterarDataAtualizacao(ByVal idexecucao As Double, ByVal data As Date)
        Dim valor, correcao, multa, juros, valor_sugerido, id_execucao, ano_certidao, numero_certidao, vencimento, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida As Object
        Try

            Dim sql As String = "UPDATE tb_execucao set data_geracao=@data where id=@id"
            Dim cmd_upd_debito As New SqlCommand(sql, conn)
            cmd_upd_debito.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd_upd_debito.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
            cmd_upd_debito.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
            cmd_upd_debito.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
            cmd_upd_debito.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
            cmd_upd_debito.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd_upd_debito.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd_upd_debito.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd_upd_debito.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd_upd_debito.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd_upd_debito.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd_upd_debito.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd_upd_debito.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd_upd_debito.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_upd_debito.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd_upd_debito.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd_upd_debito.Parameters.Clear()
            ' Sent as DateTime, so the time of day is stored in data_geracao as well.
            cmd_upd_debito.Parameters.Add("@data", SqlDbType.DateTime).Value = data
            cmd_upd_debito.Parameters.Add("@id", SqlDbType.BigInt).Value = idexecucao

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim resposta As Integer = cmd_upd_debito.ExecuteNonQuery()
            Return resposta

        Catch ex As Exception

            Return MsgBox("Erro ao atualizar o débito desta CDA: " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Writes one row to the change log tb_execucao_debitos_alt for a detail debt, with the user,
    ''' timestamp, creator and status. Returns the inserted row count. If anything fails, the CDA
    ''' header is put back to valor_antigo and the MsgBox result is returned.
    ''' </summary>
    Public Function InserirDebito_Alteracao(ByVal id_execucao As Double, ByVal ano_certidao As Integer, ByVal numero_certidao As Double,
                                            ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                            ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal valor As Decimal, ByVal correcao As Decimal,
                                            ByVal multa As Decimal, ByVal juros As Decimal, ByVal valor_sugerido As Decimal, ByVal data_inscricao As Date,
                                            ByVal data_geracao As Date, ByVal data_atualizacao As Date, ByVal usuario_atualizacao As Integer, ByVal valor_antigo As Decimal, ByVal usuario_criador As Integer,
                                            ByVal status As String)
        Try
            ' id_execucao is converted to Integer for the lookup.
            Dim dtDebitoExecDet As DataTable = BuscaDebitoExecucaoDet(ano_certidao, numero_certidao, CInt(id_execucao), vencimento, parcela, mes, ano, cddivida, cdsubdivida, contribuinte, sistema, seqsistema)
            ' If no stored detail row matches, or the lookup returned a MsgBox result, this line
            ' throws and the Catch reverts the header.
            Dim oDR As DataRow = dtDebitoExecDet.Rows(0)
            Dim cmd_ins_debito As New SqlCommand("", conn)
            cmd_ins_debito.CommandText = "INSERT INTO tb_execucao_debitos_alt(data_atualizacao, usuario_atualizacao, ano_certidao, numero_certidao, id_execucao, contribuinte, sistema, seqsistema, " +
                "ano, mes, parcela, cddivida, cdsubdivida, valor, correcao, multa, juros, valor_sugerido, vencimento, data_geracao, data_inscricao, usuario_criador, status) VALUES (@data_atualizacao, @usuario_atualizacao, @ano_certidao, " +
                "@numero_certidao, @id_execucao, @contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @correcao, @multa, @juros, @valor_sugerido, @vencimento, @data_geracao, @data_inscricao, @usuario_criador, @status)"
            ' The time is kept here, and ReverterInsercao matches log rows on it in full.
            cmd_ins_debito.Parameters.Add("@data_atualizacao", SqlDbType.DateTime).Value = data_atualizacao
            cmd_ins_debito.Parameters.Add("@usuario_atualizacao", SqlDbType.Int).Value = usuario_atualizacao
            cmd_ins_debito.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd_ins_debito.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd_ins_debito.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd_ins_debito.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd_ins_debito.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd_ins_debito.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd_ins_debito.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd_ins_debito.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd_ins_debito.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_ins_debito.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd_ins_debito.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd_ins_debito.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            ' correcao, multa, juros and valor_sugerido come from the stored detail row, while
            ' valor, vencimento and the dates come from the arguments. The log therefore depends
            ' on whether AlterarDebitoDet has already run.
            cmd_ins_debito.Parameters.Add("@correcao", SqlDbType.Decimal).Value = oDR("correcao")
            cmd_ins_debito.Parameters.Add("@multa", SqlDbType.Decimal).Value = oDR("multa")
            cmd_ins_debito.Parameters.Add("@juros", SqlDbType.Decimal).Value = oDR("juros")
            cmd_ins_debito.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = oDR("valor_sugerido")
            cmd_ins_debito.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd_ins_debito.Parameters.Add("@data_geracao", SqlDbType.Date).Value = data_geracao
            cmd_ins_debito.Parameters.Add("@data_inscricao", SqlDbType.Date).Value = data_inscricao
            cmd_ins_debito.Parameters.Add("@usuario_criador", SqlDbType.Int).Value = usuario_criador
            cmd_ins_debito.Parameters.Add("@status", SqlDbType.VarChar).Value = status

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Dim resposta As Integer = cmd_ins_debito.ExecuteNonQuery()
            cmd_ins_debito = Nothing
            conn.Close()

            Return resposta
        Catch ex As Exception
            ' Only the header is reverted here. A detail row already changed by AlterarDebitoDet
            ' stays changed.
            ReverterAtualizacao(valor_antigo, ano_certidao, numero_certidao, id_execucao)
            Return MsgBox("Nao foi possível atualizar a CDA " & numero_certidao & "/" & ano_certidao & ". Erro: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Deletes the detail debt rows of one contributor and installment from a CDA and returns how
    ''' many were removed. The parameters valor_antigo and data_atualizacao serve only to undo
    ''' earlier steps if the delete fails.
    ''' </summary>
    Public Function ExluirDebito(ByVal id_execucao As Double, ByVal ano_certidao As Integer, ByVal numero_certidao As Double, ByVal contribuinte As Integer,
                                 ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                                 ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor_antigo As Decimal, ByVal data_atualizacao As Date)
        Try
            Dim cmd_del As New SqlCommand("", conn)
            ' vencimento is not part of the key, so every row with this installment identity is
            ' deleted whatever its due date.
            cmd_del.CommandText = "DELETE FROM tb_execucao_debitos_det WHERE id_execucao = @id_execucao AND ano_certidao = @ano_certidao AND numero_certidao = @numero_certidao " +
                "AND contribuinte = @contribuinte AND sistema  = @sistema AND seqsistema = @seqsistema AND ano = @ano AND mes = @mes AND parcela = @parcela AND cddivida = @cddivida " +
                "AND cdsubdivida = @cdsubdivida"
            cmd_del.Parameters.Add("@id_execucao", SqlDbType.BigInt).Value = id_execucao
            cmd_del.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            cmd_del.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = numero_certidao
            cmd_del.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd_del.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd_del.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd_del.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd_del.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd_del.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_del.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd_del.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            Dim resposta As Integer = cmd_del.ExecuteNonQuery()
            cmd_del = Nothing
            conn.Close()

            Return resposta
        Catch ex As Exception
            ' On a failed delete, both earlier steps are undone: the header value goes back to
            ' valor_antigo and the log rows written at data_atualizacao are removed. If the first
            ' call throws, the second is skipped and the exception leaves this Catch.
            ReverterAtualizacao(valor_antigo, ano_certidao, numero_certidao, id_execucao)
            ReverterInsercao(ano_certidao, numero_certidao, id_execucao, data_atualizacao)
            Return MsgBox("Não foi possível atualizar a CDA " & numero_certidao & ". Erro: " & ex.Message)
        End Try
    End Function
End Class
