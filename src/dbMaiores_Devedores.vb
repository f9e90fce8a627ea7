Imports System.Linq
Imports System.Data.SqlClient
Imports System.Data
Imports DevExpress
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices.Marshal
Imports System.Math
''' <summary>
''' Builds the largest-debtors result set for the current user in the work table tb_consulta_debito
''' and shows it in the grid of FrmMaioresDevedores. ConsultaDivida selects overdue instalments from
''' tb_cadastro_financeiro using the optional filters and, when Receber is set, adds correction,
''' fine and interest through objGeral. It then hands each instalment to GravaExtrato, which inserts
''' it for WkCodUsuario. DeletaDivida or DeletaDividaIntervalor then totals the inserted rows per
''' contributor, lists the kept contributors and marks their rows with parcelado 'S' and a rank
''' through atualiza_registro, and deleta_registro removes every unmarked row. The ranking reads all
''' of the user's rows, so DeletaDados must run before a new ConsultaDivida or earlier results get
''' mixed in. Every method shares the global connection conn, and most of them close it when they
''' finish.
''' </summary>
Public Class dbMaiores_Devedores
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida uses to
    ''' compute the charges on overdue instalments.
    ''' </summary>
    Protected objGeral As dbGeral


    Public Sub New()
        objGeral = New dbGeral()
    End Sub

    Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim da As SqlDataAdapter
        Dim ds As New DataSet
        Dim linha As DataRow

        ' System 2 is read from tb_cadastro_iptu for the working year WkExercicio; every other
        ' system is read from the financial register by system and sequence.
        If sistema = 2 Then
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        ' Fill opens and closes conn itself when the connection is closed, so no explicit Open is
        ' needed here.
        da.Fill(ds)
        ' Only the first returned row is used, and the query has no ORDER BY. The result is 0 when
        ' nothing matches.
        If ds.Tables(0).Rows.Count > 0 Then
            linha = ds.Tables(0).Rows(0)
            contribuinte = linha.Item("contribuinte").ToString
        End If
        Return contribuinte

    End Function

    Sub MarcarTodos(opcao As Boolean)
        ' Sets the seleciona check box of every grid row; rows left unchecked are later removed
        ' from the work table by deleta.
        For Each row As DataGridViewRow In FrmMaioresDevedores.GridItens.Rows
            If opcao Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
    End Sub

    Sub Limpar()
        ' Resets every filter, including contributor, system and register, and empties the grid.
        FrmMaioresDevedores.TxtConsulta.Text = ""
        FrmMaioresDevedores.TxtContribuinte.Text = ""
        FrmMaioresDevedores.TxtVencimento.Value = Now
        FrmMaioresDevedores.CmbContribuinte.SelectedValue = -1
        FrmMaioresDevedores.CmbSistema.SelectedValue = -1
        FrmMaioresDevedores.TxtCadastro.Text = ""
        FrmMaioresDevedores.TxtAno.Text = ""
        FrmMaioresDevedores.TxtAnoFin.Text = ""
        FrmMaioresDevedores.TxtMes.Text = ""
        FrmMaioresDevedores.TxtParcela.Text = ""
        FrmMaioresDevedores.TxtCodDivida.Text = ""
        FrmMaioresDevedores.TxtCodSubDivida.Text = ""
        FrmMaioresDevedores.TxtRetorno.Text = ""
        FrmMaioresDevedores.GridItens.Rows.Clear()
    End Sub

    Sub Limpar1()
        ' Resets only the period and debt-code filters and the grid; contributor, system, register
        ' and the query fields keep their values.
        FrmMaioresDevedores.TxtVencimento.Value = Now
        FrmMaioresDevedores.TxtAno.Text = ""
        FrmMaioresDevedores.TxtAnoFin.Text = ""
        FrmMaioresDevedores.TxtMes.Text = ""
        FrmMaioresDevedores.TxtParcela.Text = ""
        FrmMaioresDevedores.TxtCodDivida.Text = ""
        FrmMaioresDevedores.TxtCodSubDivida.Text = ""
        FrmMaioresDevedores.GridItens.Rows.Clear()
    End Sub

    Function BuscaTributo(exercicio As Integer, sistema As Integer, Tributo As Integer)
        Dim comm As New SqlCommand("", conn)
        ' The integer arguments are concatenated into the SQL text. ExecuteScalar yields Nothing
        ' when no tribute matches, so the returned description can be Nothing.
        comm.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim saldo As String = comm.ExecuteScalar
        ' Closes conn even if it was already open before the call.
        conn.Close()
        Return saldo
    End Function

    Sub AlimentaContribuinte()
        Try
            ' Only contributors without an exclusion date are listed, ordered by name; the combo
            ' shows nome and returns codigo.
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmMaioresDevedores.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmMaioresDevedores.CmbContribuinte.DisplayMember = "nome"
            FrmMaioresDevedores.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    Sub AlimentaSistema()
        Try
            ' The display text is "codigo - descricao". CAST to varchar(max) keeps the whole
            ' description.
            Dim da As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmMaioresDevedores.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmMaioresDevedores.CmbSistema.DisplayMember = "coluna12"
            FrmMaioresDevedores.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    Function BuscaContribuinte(codigo As Integer)
        Dim comm As New SqlCommand("", conn)
        ' Counts the contributors with this code; the result is "Erro" when there is none and an
        ' empty string when at least one exists.
        comm.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim saldo As Integer = comm.ExecuteScalar
        conn.Close()
        If saldo = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Todos As Boolean, Pago As Boolean, Receber As Boolean, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, ch_divida As Boolean, maiores As String, codigo_geracao As Integer, ano_final As String, nao_cda As Boolean)
        ' In VB a String equals Nothing both when it is Nothing and when it is empty, so this
        ' turns both into "" for the later <> "" tests.
        If sistema = Nothing Then
            sistema = ""
        End If
        Dim dias As Integer = 0
        Dim maximo As Integer = 0
        Dim atraso As Integer = 0
        Dim correcao, valor_corrigido, multa, juros, valor_original, valor_cancelado As Decimal
        correcao = 0
        valor_corrigido = 0
        multa = 0
        juros = 0
        valor_original = 0
        valor_cancelado = 0
        Dim vencimento As Date
        Dim situacao As String = ""
        Dim msg As String = ""
        If maiores <> "" Then
            maximo = maiores
        End If
        Dim ds As New DataSet

        ' The always-true condition on sistema lets every optional filter below be appended with a
        ' leading " and".
        Dim instrucao As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null"
        If contribuinte <> "" Then
            instrucao = instrucao & " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            instrucao = instrucao & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            instrucao = instrucao & " and seqsistema = @cadastro"
        End If
        ' Year filter: ano alone means that year; ano with ano_final means an inclusive range;
        ' ano_final alone means every year up to it.
        If ano <> "" Then
            If ano_final = "" Then
                instrucao = instrucao & " and ano = @ano"
            Else
                instrucao = instrucao & " and ano >= @ano and ano <= @ano_final"
            End If
        Else
            If ano_final <> "" Then
                instrucao = instrucao & " and ano <= @ano_final"
            End If
        End If

        If mes <> "" Then
            instrucao = instrucao & " and mes = @mes"
        End If
        If parcela <> "" Then
            instrucao = instrucao & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            instrucao = instrucao & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            instrucao = instrucao & " and cdsubdivida = @codsubdivida"
        End If
        If Pago = True Then
            ' Keeps paid instalments that were neither put into an instalment agreement nor
            ' cancelled.
            instrucao = instrucao & " and not pagamento is null and data_parcelamento is null and data_cancelamento is null"
        End If
        ''Utilizado para passar a pesquisa ao receber
        If Receber = True Then
            ' Keeps instalments unpaid or paid after the reference date, and excludes parcela 0.
            instrucao = instrucao & " and (pagamento is null OR PAGAMENTO>@pagamento) and parcela > 0"
        End If
        If ch_divida = True Then
            instrucao = instrucao & " and not data_inscricao_divida is null"
        End If
        ' Always applied, so only instalments due strictly before the reference date Pagamento are
        ' returned.
        instrucao = instrucao & " and vencimento < @vencimento"
        If nao_cda = True Then
            ' A certificate number of NULL or 0 both count as none issued.
            instrucao = instrucao & " and (numero_certidao is null or numero_certidao=0)"
        End If
        instrucao = instrucao & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
        Try
            Dim da As New SqlDataAdapter(instrucao, conn)

            ' Each parameter is added only when its placeholder was appended above, so the SQL
            ' text and the parameter list stay in step. @ano_final covers both the range branch
            ' and the upper-bound-only branch.
            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            If ano_final <> "" Then
                da.SelectCommand.Parameters.Add("@ano_final", SqlDbType.Int).Value = ano_final
            End If

            ' The same reference date fills @vencimento and @pagamento; SQL Server ignores
            ' @pagamento when the Receber clause is absent.
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = Pagamento
            da.SelectCommand.Parameters.Add("@pagamento", SqlDbType.Date).Value = Pagamento
            da.Fill(ds)
            ' Results go to tb_consulta_debito rather than to the grid; the grid is only emptied
            ' here and is filled later by the ranking methods.
            FrmMaioresDevedores.GridItens.Rows.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows

                ' Rows with no paid value and parcela 0 are skipped; every other row is processed.
                ' VB And evaluates both tests.
                If IsDBNull(dr.Item("valor_pago")) And dr.Item("parcela").ToString = 0 Then
                        Else

                            ' Null amounts count as 0. msg carries the inscription date as text to
                            ' the fine and interest calculators, and is empty when the debt was
                            ' not inscribed.
                            If Not IsDBNull(dr.Item("valor_cancelado")) Then
                                valor_cancelado = dr.Item("valor_cancelado").ToString
                            Else
                                valor_cancelado = 0
                            End If
                            If Not IsDBNull(dr.Item("valor")) Then
                                valor_original = dr.Item("valor").ToString
                            Else
                                valor_original = 0
                            End If
                            If Not IsDBNull(dr.Item("data_inscricao_divida")) Then
                                msg = dr.Item("data_inscricao_divida").ToString
                            Else
                                msg = ""
                            End If

                            ' Cancellation is netted out before any charge, e.g. value 100 with 30
                            ' cancelled gives a base of 70.
                            valor_original = valor_original - valor_cancelado
                            ' Charges are recomputed only in the Receber mode.
                            If Receber = True Then
                                vencimento = dr.Item("vencimento").ToString
                                ' Only instalments actually overdue at Pagamento get charges;
                                ' otherwise all charges are zeroed and the corrected value equals
                                ' the net value.
                                If Pagamento > vencimento Then
                                    If chcorrecao = True Then

                                        correcao = objGeral.CalculaCorrecao(vencimento, Pagamento, valor_original)
                                        valor_corrigido = valor_original + correcao
                                    Else
                                        valor_corrigido = valor_original
                                    End If
                                    ' Grace rule: when the payment is at most 2 days late and the
                                    ' due date fell on a Sunday (1) or Saturday (7), dias becomes
                                    ' 0. Example: due Saturday, paid Monday, dias 2 becomes 0.
                                    dias = DateDiff(DateInterval.Day, vencimento, Pagamento)
                                    If Not dias > 2 Then
                                        Select Case Weekday(vencimento)
                                            Case 1, 7
                                                dias = 0
                                        End Select
                                    End If
                                    If chmulta = True Then
                                        multa = objGeral.CalculaMulta(vencimento, Pagamento, valor_corrigido, dias, msg, 0, valor_original)
                                    Else
                                        multa = 0
                                    End If
                                    ' The fine is added before interest. Interest is then computed
                                    ' on the value including the fine, unless the first character
                                    ' of WkAcumulaMulta is "1"; then the fine is excluded.
                                    ' Example: corrected 100 with fine 2 gives base 102, or 100
                                    ' with the flag.
                                    valor_corrigido = valor_corrigido + multa
                                    If chjuros = True Then
                                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                            juros = objGeral.CalculaJuros(vencimento, Pagamento, (valor_corrigido - multa), dias, msg, 0)
                                        Else
                                            juros = objGeral.CalculaJuros(vencimento, Pagamento, valor_corrigido, dias, msg, 0)
                                        End If

                                    Else
                                        juros = 0
                                    End If
                                    ' The final value is net value + correction + fine + interest.
                                    valor_corrigido = valor_corrigido + juros
                                Else
                                    dias = 0
                                    correcao = 0
                                    multa = 0
                                    juros = 0
                                    valor_corrigido = valor_original
                                End If
                            End If

                            ' atualizado_ate is parsed from the form's TxtVencimento text, not
                            ' taken from Pagamento. valor_original is already net of cancellation,
                            ' and the string columns are converted implicitly to GravaExtrato's
                            ' numeric parameters.
                            situacao = GravaExtrato(CDate(FrmMaioresDevedores.TxtVencimento.Text), dr.Item("contribuinte").ToString, dr.Item("sistema").ToString, dr.Item("seqsistema").ToString, dr.Item("ano").ToString, dr.Item("mes").ToString, dr.Item("parcela").ToString, dr.Item("cddivida").ToString, dr.Item("cdsubdivida").ToString, valor_original, dr.Item("vencimento").ToString, correcao, multa, juros, valor_corrigido, codigo_geracao, nao_cda)
                            ' Processing stops at the first failed insert; rows already inserted
                            ' remain in the work table.
                            If situacao = "Erro" Then
                                MsgBox("Erro na Geração dos dados, entre em contato com o suporte técnico!")
                                Exit For
                            End If
                            ' Lets the form repaint and respond during a long loop, which also
                            ' lets UI events run in the middle of the loop.
                            My.Application.DoEvents()
                        End If
                Next
        Catch ex As Exception
            ' Any exception ends the loop, and rows inserted before it stay in tb_consulta_debito.
            MsgBox("Erro na Consulta!")
        End Try
    End Sub


    ''' <summary>
    ''' Inserts one instalment into tb_consulta_debito for WkCodUsuario and the given generation
    ''' code. valor_pago is 0, pagamento is NULL, parcelado is empty and situacao is the debit text.
    ''' Returns codigo_geracao on success and "Erro" on any exception.
    ''' </summary>
    Function GravaExtrato(atualizado As Date, contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, valor_correcao As Decimal, valor_multa As Decimal, valor_juros As Decimal, valor_sugerido As Decimal, codigo_geracao As Integer, nao_cda As Boolean)
        Dim local As String = "em Débito"
        Dim endereco_localizacao As String = ""
        Try
            endereco_localizacao = ""
            ' When the no-certificate filter was used, the stored situation text states that no
            ' CDA was issued.
            If nao_cda = True Then
                local = "em Débito / não emitido CDA!"
            End If
            Dim comm As New SqlCommand("", conn)
            comm.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
            comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            comm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            comm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            comm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            comm.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
            comm.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
            comm.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
            comm.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            comm.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
            comm.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
            comm.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
            comm.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            ' An empty string, not NULL, matters here: deleta_registro deletes rows where
            ' parcelado <> 'S', and NULL would not match that test, so unranked rows would
            ' survive.
            comm.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
            comm.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = local
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            comm.ExecuteNonQuery()
            ' Closes conn after each insert; the next call reopens it.
            conn.Close()
            comm = Nothing
            Return codigo_geracao
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    Sub DeletaDados(id_usuario As Integer, codigo_geracao As Integer)
        Dim comm As New SqlCommand("", conn)
        ' Removes every work row of this user. codigo_geracao is not part of the filter, so all
        ' earlier runs of the user are cleared.
        comm.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Sub DeletaDados_Selecao(id_usuario As Integer, contribuinte As Double)
        Dim comm As New SqlCommand("", conn)
        ' Removes one contributor's rows for this user, leaving the other contributors intact.
        comm.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario & " and contribuinte = " & contribuinte
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Sub deleta()
        For Each row As DataGridViewRow In FrmMaioresDevedores.GridItens.Rows
            ' A cleared seleciona check box drops that contributor's rows, so only selected
            ' debtors remain in the work table.
            If row.Cells("seleciona").Value = False Then
                DeletaDados_Selecao(WkCodUsuario, row.Cells("contribuinte").Value)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ranks contributors by total: tipo "valor" sums the net value, any other tipo sums the
    ''' corrected value. devedores &gt; 0 keeps only the top N; 0 or less keeps everyone. Ties at
    ''' position N are cut arbitrarily because TOP is used without WITH TIES.
    ''' </summary>
    Sub DeletaDivida(tipo As String, devedores As Integer, codigo_geracao As Integer)
        Dim ds As New DataSet
        Dim instrucao As String
        Dim contador As Double = 0

        If devedores > 0 Then
            If tipo = "valor" Then
                ' devedores is an Integer, so concatenating it into the TOP clause yields only a
                ' number.
                instrucao = "select top " & devedores & " usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            Else
                instrucao = "select top " & devedores & " usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            End If

        Else
            If tipo = "valor" Then
                instrucao = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            Else
                instrucao = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
            End If
        End If
        Try
            Dim da As New SqlDataAdapter(instrucao, conn)
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da.Fill(ds)
            FrmMaioresDevedores.GridItens.Rows.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Cells are added in grid-column order: seleciona (checked), contributor code,
                ' name, total. The grid columns must keep that order.
                Dim row As New DataGridViewRow
                Dim checkbox As New DataGridViewCheckBoxCell
                checkbox.Value = True
                row.Cells.Add(checkbox)
                Dim cell1 As New DataGridViewTextBoxCell
                cell1.Value = dr.Item("contribuinte").ToString
                row.Cells.Add(cell1)
                Dim cell2 As New DataGridViewTextBoxCell
                ' One name query per listed contributor; a missing name shows as empty.
                cell2.Value = BuscaNomeContribuinte(dr.Item("contribuinte"))
                row.Cells.Add(cell2)
                Dim cell3 As New DataGridViewTextBoxCell
                cell3.Value = dr.Item("total").ToString
                row.Cells.Add(cell3)
                My.Application.DoEvents()
                FrmMaioresDevedores.GridItens.Rows.Add(row)
                ' Marks this contributor's rows as kept and stores its 0-based rank, e.g. the
                ' largest debtor gets sequence 0.
                atualiza_registro(dr.Item("contribuinte").ToString, contador)
                contador = contador + 1
                row = Nothing
            Next
            ' Deletes every row not marked above. Example: with five contributors and N = 3, the
            ' top three keep sequences 0, 1 and 2, and the other two contributors' rows are
            ' removed.
            deleta_registro(codigo_geracao)
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps contributors whose total lies within inclusive bounds, using the same tipo choice as
    ''' DeletaDivida. Example: with a range of 1000 to 5000, a total of 5000 is kept and 5000.01 is
    ''' dropped. When valor_inicial exceeds valor_final nothing is listed, and deleta_registro
    ''' removes all of the user's rows.
    ''' </summary>
    Sub DeletaDividaIntervalor(tipo As String, valor_inicial As Decimal, valor_final As Decimal, codigo_geracao As Integer)
        Dim ds As New DataSet
        Dim instrucao As String
        Dim contador As Double = 0
        If tipo = "valor" Then
            ' The bounds are applied in HAVING because they test per-contributor sums, not single
            ' instalments.
            instrucao = "select usuario,contribuinte,sum(valor) as total from tb_consulta_debito where usuario = @usuario  group by usuario,contribuinte having sum(valor) >= @valor_ini and sum(Valor) <= @valor_fin order by total DESC"
        Else
            instrucao = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte having sum(valor_corrigido) >= @valor_ini and sum(valor_corrigido) <= @valor_fin order by total DESC"
        End If

        Try
            Dim da As New SqlDataAdapter(instrucao, conn)
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da.SelectCommand.Parameters.Add("@valor_ini", SqlDbType.Decimal).Value = valor_inicial
            da.SelectCommand.Parameters.Add("@valor_fin", SqlDbType.Decimal).Value = valor_final
            da.Fill(ds)
            FrmMaioresDevedores.GridItens.Rows.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim row As New DataGridViewRow
                Dim checkbox As New DataGridViewCheckBoxCell
                checkbox.Value = True
                row.Cells.Add(checkbox)
                Dim cell1 As New DataGridViewTextBoxCell
                cell1.Value = dr.Item("contribuinte").ToString
                row.Cells.Add(cell1)
                Dim cell2 As New DataGridViewTextBoxCell
                cell2.Value = BuscaNomeContribuinte(dr.Item("contribuinte"))
                row.Cells.Add(cell2)
                Dim cell3 As New DataGridViewTextBoxCell
                cell3.Value = dr.Item("total").ToString
                row.Cells.Add(cell3)
                My.Application.DoEvents()
                FrmMaioresDevedores.GridItens.Rows.Add(row)
                atualiza_registro(dr.Item("contribuinte").ToString, contador)
                contador = contador + 1
                row = Nothing
            Next
            deleta_registro(codigo_geracao)
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    Sub atualiza_registro(contribuinte As Double, sequencia As Integer)
        Dim comm As New SqlCommand("", conn)
        ' Marks all of the contributor's rows for the current user. The Double counter from the
        ' caller is converted implicitly to the Integer sequence.
        comm.CommandText = "update tb_consulta_debito set parcelado = 'S',sequencia=" & sequencia & " where  contribuinte = " & contribuinte & " and usuario = " & WkCodUsuario
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub

    Sub deleta_registro(codigo_geracao As Integer)
        Dim comm As New SqlCommand("", conn)
        ' Removes only rows of the current user that were not marked 'S'; codigo_geracao is not
        ' used in the filter.
        comm.CommandText = "delete from tb_consulta_debito where parcelado <> 'S' and usuario = " & WkCodUsuario
        comm.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        comm.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Returns the contributor's name, or an empty string when the code is missing, the name is
    ''' NULL or the query fails.
    ''' </summary>
    Function BuscaNomeContribuinte(codigo As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim linha As DataRow
            If ds.Tables(0).Rows.Count > 0 Then
                linha = ds.Tables(0).Rows(0)
                If Not IsDBNull(linha.Item("nome")) Then
                    nome = linha.Item("nome").ToString
                End If

            End If
            Return nome
        Catch ex As Exception
            Return ""
        End Try

    End Function

End Class
