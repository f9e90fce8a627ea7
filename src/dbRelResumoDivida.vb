''' <summary>
''' Reads paid, debt-inscribed instalments and turns each into amounts per accounting plan, inserted
''' into tb_rel_resumo under the current user and a generation code. GerarRelatorio drives the run:
''' it resolves the system with BuscaSistema and BuscaOrigemSistema100, then passes each row to
''' GravaPlano. GravaPlano checks the plans with BuscaIDPlanoLocal and writes through
''' GravarRelResumo. DeletaDados, PagamentoFalse and BancoFalse act on rows that are already stored.
''' </summary>
Public Class dbRelResumoDivida
    ''' <summary>
    ''' An empty value means no plan error so far. GerarRelatorio resets it at the start, and
    ''' GravaPlano sets it to "sim" at the first unclassified plan. Every plan check in GravaPlano
    ''' also requires WErro = "", so after it is set those checks are passed over for the rest of
    ''' the run.
    ''' </summary>
    Public WErro As String = ""
    ''' <summary>
    ''' The filter uses only usuario, so rows from every earlier generation code of this user are
    ''' removed, not just one run. The connection is opened only if it is closed, and it is closed
    ''' again afterwards.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer)
        Dim deletacmd As New SqlClient.SqlCommand("", conn)
        deletacmd.CommandText = "delete from tb_rel_resumo WHERE usuario = @usuario"
        deletacmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        deletacmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        deletacmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Returns the sistema of the tb_parcelamento row whose id is cadastro. GerarRelatorio calls it
    ''' when a row arrives with sistema 0. Any failure returns 0: no matching row (Rows(0) throws),
    ''' a null value, or text that won't convert.
    ''' </summary>
    Public Function BuscaSistema(cadastro As Double)
        Try
            Dim WSistema As Integer = 0
            Dim Wtabela_FMBB As New DataSet
            Dim FMBB_da = New SqlClient.SqlDataAdapter("Select sistema from tb_parcelamento where id = @cadastro", conn)
            FMBB_da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            FMBB_da.Fill(Wtabela_FMBB)
            Dim FMBB_row As DataRow
            FMBB_row = Wtabela_FMBB.Tables(0).Rows(0)
            ' The value goes through its string form and is converted back to Integer on
            ' assignment, so non-numeric text throws and ends in Return 0.
            WSistema = FMBB_row("sistema").ToString
            Return WSistema
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Resolves a sistema-100 parcelamento to the single system found in its tb_parcelamento_det
    ''' rows. One distinct value is returned. Two or more show a message and return 0. No detail
    ''' rows make Rows(0) throw, which is caught and also returns 0.
    ''' </summary>
    Public Function BuscaOrigemSistema100(cadastro As Double)
        Try
            Dim WSistema As Integer = 0
            Dim Wtabela_FMBB As New DataSet
            Dim FMBB_da = New SqlClient.SqlDataAdapter("Select distinct sistema from tb_parcelamento_det where id = @cadastro", conn)
            FMBB_da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            FMBB_da.Fill(Wtabela_FMBB)
            ' DISTINCT collapses repeats, so detail systems 2, 2, 5 give two rows. That takes the
            ' message branch and WSistema stays 0.
            If Wtabela_FMBB.Tables(0).Rows.Count > 1 Then
                MsgBox("Parcelamento Sistema 100 Seq: " & cadastro & " com dois sistemas parcelados! Erro")
            Else
                Dim FMBB_row As DataRow
                FMBB_row = Wtabela_FMBB.Tables(0).Rows(0)
                WSistema = FMBB_row("sistema").ToString
            End If
            Return WSistema
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' With tipo_pagamento "P" rows are filtered and dated by pagamento, and with anything else by
    ''' data_credito. chdivida reaches GravaPlano as chmultajuros and decides whether correction,
    ''' fine, interest and fee rows are written. chexecucao is honoured only in the "P" branch. The
    ''' returned code tags every inserted row and is what PagamentoFalse and BancoFalse take.
    ''' </summary>
    Public Function GerarRelatorio(tipo_pagamento As String, data_inicial As Date, data_final As Date, chdivida As Boolean, chexecucao As Boolean)
        WErro = ""
        Dim Random As New Random
        Dim Wcodigo_geracao As Integer = 0
        ' Next(999) gives 0 to 998. Stored rows are told apart by this code together with usuario.
        Wcodigo_geracao = Random.Next(999)
        Dim CodigoCadastro As Double = 0
        Dim WSistema As Integer = 0
        Dim Wtributo As Integer = 0
        Dim WCodigo_Plano_Local As Integer = 0
        Dim WPagamento As Date
        Dim WData_inscricao_divida As String = ""
        Dim WTipoProcesso As String = ""
        Dim WValor As Decimal = 0.0
        Dim WCorrecao As Decimal = 0.0
        Dim WMulta As Decimal = 0.0
        Dim WJuros As Decimal = 0.0
        Dim Wdesconto As Decimal = 0.0
        Dim WId_banco As Integer = 0
        Dim Wcorrecao_parcelamento As Decimal = 0.0
        Dim Wmulta_parcelamento As Decimal = 0.0
        Dim Wjuros_parcelamento As Decimal = 0
        Dim Whonorario_parcelamento As Decimal = 0
        Dim Wdesconto_parcelamento As Decimal = 0
        Dim wtotalvalor As Decimal = 0.0
        Dim W_honorarios As Decimal = 0.0
        Dim Wdata_Seek As String = ""
        Dim Table_Param As New DataSet

        Dim sql As String
        ' Only this branch left-joins tb_processo, restricted to processes with data_extorno null,
        ' to expose najuizamento. The credit-date query has no such column, which is why the
        ' najuizamento test further down sits inside a tipo_pagamento check. Both queries keep
        ' only rows with valor_pago > 0 and a non-null data_inscricao_divida.
        If tipo_pagamento = "P" Then
            sql = "Select " &
    "seq.sistema,seq.seqsistema,seq.tributo,seq.valor_pago,seq.valor_desconto," &
    "seq.valor_correcao,seq.valor_multa,seq.valor_juros,seq.valor_outros," &
    "seq.valor_honorarios,seq.correcao_parcelamento,seq.multa_parcelamento," &
    "seq.juros_parcelamento,seq.honorario_parcelamento,seq.desconto_parcelamento," &
    "finan.pagamento,finan.id_banco_baixa,finan.data_inscricao_divida,p.najuizamento" &
    " from tb_cadastro_financeiro_seq as seq" &
    " inner join tb_cadastro_financeiro as finan on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida" &
    " left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null" &
    " where finan.pagamento between @dataini and @datafin and finan.valor_pago > 0 and not finan.data_inscricao_divida is null"

            sql += " order by finan.pagamento"
        Else
            sql = "Select " &
    "seq.sistema,seq.seqsistema,seq.tributo,seq.valor_pago,seq.valor_desconto," &
    "seq.valor_correcao,seq.valor_multa,seq.valor_juros,seq.valor_outros," &
    "seq.valor_honorarios,seq.correcao_parcelamento,seq.multa_parcelamento," &
    "seq.juros_parcelamento,seq.honorario_parcelamento,seq.desconto_parcelamento," &
    "finan.data_credito,finan.id_banco_baixa,finan.data_inscricao_divida" &
    " from tb_cadastro_financeiro_seq as seq" &
    " inner join tb_cadastro_financeiro as finan on seq.sistema=finan.sistema and seq.seqsistema=finan.seqsistema and seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida" &
    " where finan.data_credito between @dataini and @datafin and finan.valor_pago > 0 and not finan.data_inscricao_divida is null"

            sql += " order by finan.data_credito"
        End If

        Dim Table_da = New SqlClient.SqlDataAdapter(sql, conn)
        ' The timeout is in seconds and raises the command limit for large date ranges.
        Table_da.SelectCommand.CommandTimeout = 120
        ' Both bounds are typed as Date, so time parts are dropped and BETWEEN includes the first
        ' and last day.
        Table_da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = data_inicial
        Table_da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = data_final
        Table_da.Fill(Table_Param)
        ' The working variables are declared outside the loop. They are cleared at the top of each
        ' pass so that nothing carries over from a previous row, including one that jumped to
        ' ProximoRegistro.
        For Each row_Table As DataRow In Table_Param.Tables(0).Rows
            CodigoCadastro = 0
            WSistema = 0
            Wtributo = 0
            WData_inscricao_divida = ""
            WCodigo_Plano_Local = 0
            WTipoProcesso = ""
            WValor = 0.0
            WCorrecao = 0.0
            WMulta = 0.0
            WJuros = 0.0
            Wdesconto = 0
            WId_banco = 0
            Wcorrecao_parcelamento = 0
            Wmulta_parcelamento = 0
            Wjuros_parcelamento = 0
            Whonorario_parcelamento = 0
            Wdesconto_parcelamento = 0.0
            wtotalvalor = 0.0
            W_honorarios = 0

            WSistema = row_Table("sistema").ToString
            CodigoCadastro = row_Table("seqsistema").ToString
            If tipo_pagamento = "P" Then
                WPagamento = row_Table("pagamento").ToString
            Else
                WPagamento = row_Table("data_credito").ToString
            End If

            ' The date is kept as a string. In GravaPlano an empty string selects the normal plan
            ' columns, and such rows produce no inserts.
            If IsDBNull(row_Table("data_inscricao_divida")) = False Then
                WData_inscricao_divida = row_Table("data_inscricao_divida")
            Else
                WData_inscricao_divida = ""
            End If
            Wtributo = row_Table("tributo")

            If IsDBNull(row_Table("id_banco_baixa")) = False Then
                WId_banco = row_Table("id_banco_baixa")
            Else
                WId_banco = 0
            End If

            If IsDBNull(row_Table("correcao_parcelamento")) = False Then
                Wcorrecao_parcelamento = row_Table("correcao_parcelamento")
            Else
                Wcorrecao_parcelamento = 0
            End If
            If IsDBNull(row_Table("multa_parcelamento")) = False Then
                Wmulta_parcelamento = row_Table("multa_parcelamento")
            Else
                Wmulta_parcelamento = 0
            End If
            If IsDBNull(row_Table("juros_parcelamento")) = False Then
                Wjuros_parcelamento = row_Table("juros_parcelamento")
            Else
                Wjuros_parcelamento = 0
            End If
            If IsDBNull(row_Table("honorario_parcelamento")) = False Then
                Whonorario_parcelamento = row_Table("honorario_parcelamento")
            Else
                Whonorario_parcelamento = 0
            End If

            If IsDBNull(row_Table("desconto_parcelamento")) = False Then
                Wdesconto_parcelamento = row_Table("desconto_parcelamento")
            Else
                Wdesconto_parcelamento = 0.0
            End If

            ' A null valor_pago skips the row. For firm codes 19 and 21, rows of sistema 6 are
            ' skipped as well, before any amount is read.
            If IsDBNull(row_Table("valor_pago")) = False Then
                WValor = row_Table("valor_pago")
                If CadSis.WkCodFirma = 19 Or CadSis.WkCodFirma = 21 Then
                    If row_Table("SISTEMA") = 6 Then
                        GoTo ProximoRegistro
                    End If
                End If
            Else
                GoTo ProximoRegistro
            End If
            If tipo_pagamento = "P" Then
                ' When chexecucao is set, only payments linked to a process with a najuizamento
                ' value are kept.
                If chexecucao = True Then
                    If IsDBNull(row_Table("najuizamento")) = True Then
                        GoTo ProximoRegistro
                    End If
                End If
            End If
            ' For firm code 96, rows of sistema 1 are excluded.
            If CadSis.WkCodFirma = 96 Then
                If row_Table("SISTEMA") = 1 Then
                    GoTo ProximoRegistro
                End If
            End If
            If IsDBNull(row_Table("valor_correcao")) = False Then
                WCorrecao = row_Table("valor_correcao")
            Else
                WCorrecao = 0.0
            End If
            If IsDBNull(row_Table("valor_multa")) = False Then
                WMulta = row_Table("valor_multa")
            Else
                WMulta = 0.0
            End If
            If IsDBNull(row_Table("valor_juros")) = False Then
                WJuros = row_Table("valor_juros")
            Else
                WJuros = 0.0
            End If
            ' valor_outros is not kept on its own; it is added to interest and is posted to the
            ' interest plan together with it.
            If IsDBNull(row_Table("valor_outros")) = False Then
                WJuros += row_Table("valor_outros")
            End If

            If IsDBNull(row_Table("valor_honorarios")) = False Then
                W_honorarios = row_Table("valor_honorarios")
            Else
                W_honorarios = 0.0
            End If

            If IsDBNull(row_Table("valor_desconto")) = False Then

                Wdesconto = row_Table("valor_desconto")
            Else
                Wdesconto = 0.0
            End If

            '********** Desconto do valor corrigido
            If Wdesconto_parcelamento > 0 Then
                ' When the discount exceeds all three, they are zeroed and only the excess is
                ' left. That excess is taken from WValor only for payments dated before 2019. For
                ' example, 200 against 100 + 40 + 30 leaves 30.
                If Wdesconto_parcelamento > (Wcorrecao_parcelamento + Wmulta_parcelamento + Wjuros_parcelamento) Then
                    Wdesconto_parcelamento = Wdesconto_parcelamento - (Wcorrecao_parcelamento + Wmulta_parcelamento + Wjuros_parcelamento)
                    Wcorrecao_parcelamento = 0.0
                    Wmulta_parcelamento = 0.0
                    Wjuros_parcelamento = 0.0
                    If Year(WPagamento) < 2019 Then
                        WValor -= Wdesconto_parcelamento
                    End If
                Else
                    If Wdesconto_parcelamento > (Wmulta_parcelamento + Wjuros_parcelamento) Then
                        Wdesconto_parcelamento = Wdesconto_parcelamento - (Wjuros_parcelamento + Wmulta_parcelamento)
                        Wmulta_parcelamento = 0
                        Wjuros_parcelamento = 0
                        Wcorrecao_parcelamento -= Wdesconto_parcelamento
                    Else
                        If Wdesconto_parcelamento > Wjuros_parcelamento Then
                            Wdesconto_parcelamento = Wdesconto_parcelamento - Wjuros_parcelamento
                            Wjuros_parcelamento = 0
                            Wmulta_parcelamento = Wmulta_parcelamento - Wdesconto_parcelamento
                        Else
                            If Wdesconto_parcelamento <= Wjuros_parcelamento Then
                                Wjuros_parcelamento -= Wdesconto_parcelamento
                            End If
                        End If
                    End If
                End If
            End If
            ' The instalment's correction, fine, interest and fee portions, after the discount,
            ' are taken out of the paid amount. For example, 500 paid with 100 / 20 / 0 / 10
            ' leaves WValor at 370.
            wtotalvalor = (Wcorrecao_parcelamento) + (Wmulta_parcelamento) + (Wjuros_parcelamento) + (Whonorario_parcelamento)
            WValor = WValor - wtotalvalor

            ' This applies only when the combined correction, fine and interest is negative. For
            ' example, correction -15, fine 5 and interest 0 sum to -10, so WValor drops by 10. A
            ' mix that sums to zero or more changes nothing.
            If WCorrecao < 0.0 Or WMulta < 0.0 Or WJuros < 0.0 Then
                Dim WDivergenciaAtualizacao As Decimal
                WDivergenciaAtualizacao = (WCorrecao + WMulta + WJuros)
                If WDivergenciaAtualizacao < 0.0 Then
                    WDivergenciaAtualizacao = WDivergenciaAtualizacao * (-1)
                    WValor = WValor - WDivergenciaAtualizacao
                End If
            End If
            ' The order matters. BuscaSistema may itself return 100, which the next test then
            ' resolves to the system of the detail rows. A lookup failure leaves 0.
            If WSistema = 0 Then
                WSistema = BuscaSistema(CodigoCadastro)
            End If
            If WSistema = 100 Then
                WSistema = BuscaOrigemSistema100(CodigoCadastro)
            End If

            ' The string date is converted for Year. If it lies in a later year than the payment,
            ' it is cleared, and GravaPlano then writes nothing for this row.
            If Year(WPagamento) < Year(WData_inscricao_divida) Then
                WData_inscricao_divida = ""
            End If
            Dim WStr_ As String = ""
            ' GravaPlano does the plan lookup, the plan checks, its own discount pass and the
            ' inserts for this row. Its return value is not inspected here.
            WStr_ = GravaPlano(Wcodigo_geracao, WSistema, Wtributo, WPagamento, WData_inscricao_divida, WId_banco, WValor, WCorrecao, WMulta, WJuros,
                               Wdesconto, Wcorrecao_parcelamento, Wmulta_parcelamento, Wjuros_parcelamento, Whonorario_parcelamento, chdivida, W_honorarios)
' The jump target for skipped rows. DoEvents lets the Windows Forms message loop handle pending
' events between rows during a long run.
ProximoRegistro:
            Application.DoEvents()
        Next
        ' The caller needs this code to find, or later modify, the rows of this run.
        Return Wcodigo_geracao
    End Function

    ''' <summary>
    ''' Overwrites pagamento on every row of this run for the current user with one constant date,
    ''' so that afterwards the rows no longer differ by payment date.
    ''' </summary>
    Public Sub PagamentoFalse(controle As Integer)
        Dim updatecmd1 As New SqlClient.SqlCommand("", conn)
        updatecmd1.CommandText = "update tb_rel_resumo set pagamento = '01-01-0001' where codigo_geracao = @controle and usuario = @usuario"
        updatecmd1.Parameters.Add("@controle", SqlDbType.Int).Value = controle
        updatecmd1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        updatecmd1.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        updatecmd1.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Same as PagamentoFalse but for the bank: all rows of the run for this user get id_banco 0,
    ''' so they no longer differ by bank.
    ''' </summary>
    Public Sub BancoFalse(controle As Integer)
        Dim updatecmd1 As New SqlClient.SqlCommand("", conn)
        updatecmd1.CommandText = "update tb_rel_resumo set id_banco = 0 where codigo_geracao = @controle and usuario = @usuario"
        updatecmd1.Parameters.Add("@controle", SqlDbType.Int).Value = controle
        updatecmd1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        updatecmd1.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        updatecmd1.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Looks up the tb_tributos row for WkExercicio, sistema and tributo, and picks its plan ids.
    ''' An empty divida reads plano, correcao, multa and juros, and any other value reads
    ''' dividaativa and the _Div columns. Honorario comes from the same column either way. It then
    ''' checks that every non-zero amount has a plan, applies desconto, and inserts the amounts. It
    ''' returns "" on success and "Erro" on an exception. An early Exit Function returns the Object
    ''' default instead.
    ''' </summary>
    Public Function GravaPlano(CodigoGeracao As Integer, sistema As Integer, tributo As Integer, pagamento As Date, divida As String, id_banco As Integer,
                               valor As Decimal, correcao As Decimal, multa As Decimal, juros As Decimal, desconto As Decimal, correcao_parcelamento As Decimal,
                               multa_parcelamento As Decimal, juros_parcelamento As Decimal, honorario_parcelamento As Decimal, chmultajuros As Boolean, valor_honorarios As Decimal)

        Dim Wplano As Integer = 0
        Dim Wcorrecao As Integer = 0
        Dim Wmulta As Integer = 0
        Dim Wjuros As Integer = 0
        Dim Whonorario As Integer = 0
        Try
            Dim Table_Param As New DataSet
            Dim Create_da = New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo", conn)
            Create_da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Create_da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Create_da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            Create_da.Fill(Table_Param)

            ' With no tributos row, a message is shown and every plan id stays 0. Any non-zero
            ' amount then fails the tb_planolocal check below unless id 0 exists for the exercise.
            If Table_Param.Tables(0).Rows.Count > 0 Then
                Dim Create_row As DataRow
                Create_row = Table_Param.Tables(0).Rows(0)
                If divida = "" Then
                    '**** Plano normal (Sem divida) ******
                    If IsDBNull(Create_row("plano")) = False Then
                        Wplano = Create_row("plano").ToString
                    Else
                        Wplano = 0
                    End If
                    If IsDBNull(Create_row("correcao")) = False Then
                        Wcorrecao = Create_row("correcao").ToString
                    Else
                        Wcorrecao = 0

                    End If
                    If IsDBNull(Create_row("multa")) = False Then
                        Wmulta = Create_row("multa").ToString
                    Else
                        Wmulta = 0

                    End If
                    If IsDBNull(Create_row("juros")) = False Then
                        Wjuros = Create_row("juros").ToString
                    Else
                        Wjuros = 0

                    End If
                    If IsDBNull(Create_row("honorario")) = False Then
                        Whonorario = Create_row("honorario").ToString
                    Else
                        Whonorario = 0
                    End If

                Else
                    ' **** Plano Dívida
                    If IsDBNull(Create_row("dividaativa")) = False Then
                        Wplano = Create_row("dividaativa").ToString
                    Else
                        MsgBox("Favor classificar plano Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                        Wplano = 0
                    End If
                    If IsDBNull(Create_row("correcao_Div")) = False Then
                        Wcorrecao = Create_row("correcao_Div").ToString
                    Else
                        Wcorrecao = 0
                    End If
                    If IsDBNull(Create_row("multa_Div")) = False Then
                        Wmulta = Create_row("multa_Div").ToString
                    Else
                        Wmulta = 0
                    End If
                    If IsDBNull(Create_row("juros_Div")) = False Then
                        Wjuros = Create_row("juros_Div").ToString
                    Else
                        Wjuros = 0
                    End If
                End If

                ' Runs for both branches, so debt rows also take their fee plan from the honorario
                ' column, just as normal rows do.
                If IsDBNull(Create_row("honorario")) = False Then
                    Whonorario = Create_row("honorario").ToString
                Else
                    Whonorario = 0
                End If
            Else
                MsgBox("Erro no cadastramento do Tributo: " & tributo & " Sistema: " & sistema & " Exercício: " & WkExercicio)
            End If
            ' The checks run in the order valor, correcao, multa, juros, honorarios. The first
            ' missing plan sets WErro and leaves before any insert, so nothing of this row is
            ' written.
            If valor <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(Wplano, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Plano\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If correcao <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(Wcorrecao, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Correção\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If multa <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(Wmulta, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Multa\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If
            If juros <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(Wjuros, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Juros\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If

            If valor_honorarios <> 0 And WErro = "" Then
                If BuscaIDPlanoLocal(Whonorario, WkExercicio) = 0 Then
                    MsgBox("Favor classificar Honorários\Dívida Ativa do Sistema: " & sistema & " \ Tributo: " & tributo)
                    WErro = "sim"
                    Exit Function
                End If
            End If

            ' Works like the instalment discount in GerarRelatorio but on this row's own desconto,
            ' and any excess beyond correcao + multa + juros always comes off valor. For example,
            ' 25 against correction 40, fine 5 and interest 10: interest and fine go to 0 and
            ' correction drops to 30.
            If desconto > 0 Then
                If desconto > (correcao + multa + juros) Then
                    desconto = desconto - (correcao + multa + juros)
                    correcao = 0.0
                    multa = 0.0
                    juros = 0.0
                    valor = valor - desconto
                Else
                    If desconto > (multa + juros) Then
                        desconto = desconto - (juros + multa)
                        multa = 0.0
                        juros = 0.0
                        correcao = correcao - desconto
                    Else
                        If desconto > juros Then
                            desconto = desconto - juros
                            juros = 0.0
                            multa = multa - desconto
                        Else
                            If desconto <= juros Then
                                juros = juros - desconto
                            End If
                        End If
                    End If
                End If
            End If
            ' Only debt rows are inserted. The valor row does not depend on chmultajuros, while
            ' the others need it set and a non-zero amount. Fees use valor_honorarios, which the
            ' discount never touches.
            If divida <> "" Then
                If valor <> 0 Then
                    GravarRelResumo(CodigoGeracao, WkExercicio, sistema, Wplano, valor, id_banco, pagamento)
                End If
            End If
            If chmultajuros = True Then
                If divida <> "" Then
                    If correcao <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, Wcorrecao, correcao, id_banco, pagamento)
                    End If
                End If
                If divida <> "" Then
                    If multa <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, Wmulta, multa, id_banco, pagamento)
                    End If
                End If
                If divida <> "" Then
                    If juros <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, Wjuros, juros, id_banco, pagamento)
                    End If
                End If
                If divida <> "" Then
                    If valor_honorarios <> 0 Then
                        GravarRelResumo(CodigoGeracao, WkExercicio, sistema, Whonorario, valor_honorarios, id_banco, pagamento)
                    End If
                End If
            End If
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function


    ''' <summary>
    ''' Returns the number of tb_planolocal rows with this id and exercise, so callers read 0 as
    ''' unclassified. On an exception it shows the message and returns 0, which callers also read as
    ''' a missing plan.
    ''' </summary>
    Public Function BuscaIDPlanoLocal(id As Integer, exercicio As Integer)
        Try
            Dim checkPlano As New SqlClient.SqlCommand("", conn)
            Dim CountPlano As Integer = 0
            checkPlano.CommandText = "Select count(*) from tb_planolocal where id = @id and exercicio = @exercicio"
            checkPlano.Parameters.Add("@id", SqlDbType.Int).Value = id
            checkPlano.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            checkPlano.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            CountPlano = checkPlano.ExecuteScalar
            conn.Close()
            Return CountPlano
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Each call inserts a new row and does not merge it with earlier rows for the same plan, date
    ''' or bank. usuario comes from CadSis.WkCodUsuario, and exercicio is passed in by the caller.
    ''' </summary>
    Public Sub GravarRelResumo(codigo_geracao As Integer, exercicio As Integer, sistema As Integer, plano As Integer, valor As Decimal, id_banco As Integer,
                               pagamento As Date)
        Dim insertcmd As New SqlClient.SqlCommand("", conn)
        Dim IDreg As Integer = 0

        insertcmd.CommandText = "INSERT INTO tb_rel_resumo(usuario,codigo_geracao,exercicio,sistema,plano,valor,id_banco,pagamento) " &
                                "values (@usuario,@codigo_geracao,@exercicio,@sistema,@plano,@valor,@id_banco,@pagamento)"
        insertcmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        insertcmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
        insertcmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        insertcmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        insertcmd.Parameters.Add("@plano", SqlDbType.Int).Value = plano
        insertcmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
        insertcmd.Parameters.Add("@id_banco", SqlDbType.Int).Value = id_banco
        ' Sent as SqlDbType.Date, so only the day part of pagamento is stored.
        insertcmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        insertcmd.ExecuteNonQuery()

        conn.Close()
    End Sub

End Class
