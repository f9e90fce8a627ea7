' Builds the debtor report for the FrmRelDevedores form. It fills the form's combo boxes, then
' GeraTemp reads unpaid overdue installments from tb_cadastro_financeiro and adds correction,
' penalty and interest through dbGeral. For each row it calls GravaExtrato, which looks up the
' address, applies the neighbourhood filter and writes into tb_consulta_debito under a random
' generation code that GeraTemp returns. When a minimum installment count is requested, rows with
' the same key are merged and counted in the situacao column, and DeleteConsulta can then drop
' groups below the threshold. Every database call shares the global conn, opening it if closed and
' closing it after each command, and all rows are keyed by WkCodUsuario.
Imports System.Data.SqlClient

Public Class dbRelDevedores
    ''' <summary>
    ''' Calculation helper that supplies the correction, penalty and interest amounts used in
    ''' GeraTemp; it is created once per instance in the constructor.
    ''' </summary>
    Protected objGeral As dbGeral


    Public Sub New()
        objGeral = New dbGeral()
    End Sub

    ''' <summary>
    ''' Resets the filter controls to their defaults; the installment-plan box starts checked, so
    ''' plan debts are included unless the user clears it.
    ''' </summary>
    Public Sub limpar()
        FrmRelDevedores.CmbSistema.SelectedValue = -1
        FrmRelDevedores.ChDivida.Checked = False
        FrmRelDevedores.ChExecutados.Checked = False
        FrmRelDevedores.ChParcelamento.Checked = True
    End Sub

    ''' <summary>
    ''' Binds the system combo to tb_sistemas, showing "code - description" while SelectedValue
    ''' carries the numeric code that later picks the table in AlimentaBairro and GravaExtrato.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' Both columns are cast to varchar so that + concatenates text instead of attempting
            ' numeric addition on the code.
            Dim Adp As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            FrmRelDevedores.CmbSistema.DataSource = Ds.Tables(0).DefaultView
            FrmRelDevedores.CmbSistema.DisplayMember = "coluna12"
            FrmRelDevedores.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills the neighbourhood combo from the registry table that matches the chosen system code: 2
    ''' reads the IPTU registry for the current exercise, 3 and 4 share the fiscal registry, 1 reads
    ''' the water connections and 6 the taxpayer table.
    ''' </summary>
    Public Sub AlimentaBairro(sistema As Integer)
        Try
            Dim comando As String = ""
            If sistema = 2 Then
                comando = "select distinct bairro from tb_cadastro_iptu where exercicio= @exercicio"
            End If
            If sistema = 3 Or sistema = 4 Then
                comando = "select distinct bairro from tb_cadastro_fiscal"
            End If
            If sistema = 1 Then
                comando = "select distinct bairro from tb_cadlig_agua"
            End If
            If sistema = 6 Then
                comando = "select distinct bairro from tb_contribuinte"
            End If

            ' For any other code, comando stays empty, Fill throws, and the catch leaves the combo
            ' unchanged.
            Dim Adp As New SqlDataAdapter(comando, conn)
            If sistema = 2 Then
                ' Only the code-2 query contains @exercicio, so the parameter is added only in
                ' that case.
                Adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            End If
            Dim Ds As New DataSet
            Adp.Fill(Ds)
            FrmRelDevedores.CmbBairro.DataSource = Ds.Tables(0).DefaultView
            FrmRelDevedores.CmbBairro.DisplayMember = "bairro"
            FrmRelDevedores.CmbBairro.ValueMember = "bairro"
            ' Starts with no neighbourhood chosen, so the report is not filtered until the user
            ' picks one.
            FrmRelDevedores.CmbBairro.SelectedValue = -1
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' Empty strings for sistema, cadastro range, exercise range or qtd_parcela mean "no filter".
    ''' On success it returns the generation code as an Integer, and on any exception it returns the
    ''' text "Erro", so callers must handle both.
    ''' </summary>
    Public Function GeraTemp(ByVal sistema As String, ByVal referencia As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal bairro As String, ByVal Chdivida As Boolean, cadastro_ini As String, cadastro_final As String, ChExecutados As Boolean, exercicioini As String, exerciciofin As String, qtd_parcela As String, parcelamento As Double, simples As Boolean)
        Try
            Dim qtddias As Integer = 0
            Dim vlcorrecao, vlmulta, vljuros, vlsugerido As Decimal
            vlcorrecao = 0
            vlmulta = 0
            vljuros = 0
            vlsugerido = 0

            Dim vlcorr As Decimal = 0
            Dim inscrita As String = ""
            Dim vencimento As Date
            Dim dsC As New DataSet


            Dim qr As String
            Dim codigo_geracao As Integer = 0
            Dim random As New Random()
            ' Draws a generation code from 0 to 998 that tags every row this run writes, letting
            ' the report and DeleteConsulta select only this run's rows for the current user.
            codigo_geracao = random.Next(999)

            ' The base query covers installments due before the reference date with a known
            ' system; the filters below are appended only when their inputs are non-empty, each
            ' with a matching named parameter.
            qr = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null and vencimento < @referencia"
            If sistema <> "" Then
                qr = qr & " and sistema = @sistema"
            End If

            If cadastro_ini <> "" Then
                qr = qr & " and seqsistema >= @cadastroini"
            End If

            If cadastro_final <> "" Then
                qr = qr & " and seqsistema <= @cadastrofin"
            End If

            If exercicioini <> "" Then
                qr = qr & " and ano >= @exercicioini"
            End If
            If exerciciofin <> "" Then
                qr = qr & " and ano <= @exerciciofin"
            End If

            ' Only open debts are kept (no payment date), and installment number 0 is excluded at
            ' the database level.
            qr = qr & " and pagamento is null and parcela > 0"

            If Chdivida = True Then
                qr = qr & " and not data_inscricao_divida is null"
            End If
            If ChExecutados = True Then
                qr = qr & " and not numero_certidao is null"
            End If
            ' With parcelamento equal to 0, only rows with cddivida 0 are read, which leaves out
            ' the debt codes that other values allow.
            If parcelamento = 0 Then
                qr = qr & " and  cddivida = 0"
            End If
            ' Ordering by contribuinte and seqsistema keeps each registration's installments
            ' together, so the merge logic in GravaExtrato sees them in sequence.
            qr = qr & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"


            Dim Adp As New SqlDataAdapter(qr, conn)
            Adp.SelectCommand.Parameters.Add("@referencia", SqlDbType.Date).Value = referencia
            If sistema <> "" Then
                ' The filter values arrive as strings and are converted by the BigInt parameters;
                ' a non-numeric string raises an exception that lands in the catch and returns
                ' "Erro".
                Adp.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If

            If cadastro_ini <> "" Then
                Adp.SelectCommand.Parameters.Add("@cadastroini", SqlDbType.BigInt).Value = cadastro_ini
            End If

            If cadastro_final <> "" Then
                Adp.SelectCommand.Parameters.Add("@cadastrofin", SqlDbType.BigInt).Value = cadastro_final
            End If

            If exercicioini <> "" Then
                Adp.SelectCommand.Parameters.Add("@exercicioini", SqlDbType.BigInt).Value = exercicioini
            End If

            If exerciciofin <> "" Then
                Adp.SelectCommand.Parameters.Add("@exerciciofin", SqlDbType.BigInt).Value = exerciciofin
            End If
            ' Raises the command timeout to 120 seconds for large debt tables.
            Adp.SelectCommand.CommandTimeout = 120
            Adp.Fill(dsC)
            For Each row As DataRow In dsC.Tables(0).Rows
                ' Skips installment 0 when nothing was paid or the paid value is zero.
                If IsDBNull(row("valor_pago")) And row("parcela").ToString = 0 Then Continue For
                If Not IsDBNull(row("valor_pago")) Then
                    If row("valor_pago") = 0 And row("parcela").ToString = 0 Then Continue For
                End If

                ' Cancelled amounts are subtracted from the face value, with nulls treated as
                ' zero; for example, valor 100 and valor_cancelado 30 give a base of 70.
                Dim valorcancelado As Decimal
                If Not IsDBNull(row("valor_cancelado")) Then
                    valorcancelado = row("valor_cancelado").ToString
                Else
                    valorcancelado = 0
                End If

                Dim valorsubtrair As Decimal
                If Not IsDBNull(row("valor")) Then
                    valorsubtrair = row("valor").ToString
                Else
                    valorsubtrair = 0
                End If

                ' The debt-inscription date is passed to the penalty and interest routines as
                ' text, and an empty string means the installment was never inscribed.
                If Not IsDBNull(row("data_inscricao_divida")) Then
                    inscrita = row("data_inscricao_divida").ToString
                Else
                    inscrita = ""
                End If

                valorsubtrair = valorsubtrair - valorcancelado

                vencimento = row("vencimento").ToString

                ' Charges apply only when the reference date is later than the due date; otherwise
                ' every addition is zeroed and the suggested value is just the net base.
                If referencia > vencimento Then
                    If chcorrecao = True Then
                        vlcorrecao = objGeral.CalculaCorrecao(vencimento, referencia, valorsubtrair)
                        vlsugerido = valorsubtrair + vlcorrecao
                    Else
                        vlsugerido = valorsubtrair
                    End If
                    ' Day count grace rule: VB's Weekday returns 1 for Sunday and 7 for Saturday,
                    ' so a due date on a weekend that is at most two days before the reference
                    ' (for example, Saturday to Monday) counts as zero days late.
                    qtddias = DateDiff(DateInterval.Day, vencimento, referencia)
                    If qtddias <= 2 Then
                        Dim diadasemana As Integer
                        diadasemana = Weekday(vencimento)
                        If diadasemana = 1 Or diadasemana = 7 Then
                            qtddias = 0
                        End If
                    End If
                    If chmulta = True Then
                        ' The penalty is computed on the amount already corrected (vlsugerido),
                        ' not on the raw base.
                        vlmulta = objGeral.CalculaMulta(vencimento, referencia, vlsugerido, qtddias, inscrita, vlcorr, valorsubtrair)
                    Else
                        vlmulta = 0
                    End If
                    vlsugerido = vlsugerido + vlmulta
                    If chjuros = True Then
                        ' If the first character of WkAcumulaMulta is "1", interest is computed
                        ' without the penalty. For example, base 100, correction 5 and penalty
                        ' 2.10 give an interest base of 105; otherwise the base is 107.10.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            vljuros = objGeral.CalculaJuros(vencimento, referencia, vlsugerido - vlmulta, qtddias, inscrita, vlcorr)
                        Else
                            vljuros = objGeral.CalculaJuros(vencimento, referencia, vlsugerido, qtddias, inscrita, vlcorr)
                        End If
                    Else
                        vljuros = 0
                    End If
                    ' The final suggested value is base + correction + penalty + interest.
                    vlsugerido = vlsugerido + vljuros
                Else
                    qtddias = 0
                    vlcorrecao = 0
                    vlmulta = 0
                    vljuros = 0
                    vlsugerido = (valorsubtrair)

                End If
                ' Pumps the message queue once per row so the form stays responsive during long
                ' runs.
                My.Application.DoEvents()

                ' The Simples Nacional filter applies only to systems 3 and 4; rows whose fiscal
                ' registration is not an optant are skipped. The check runs after the charges are
                ' computed but before anything is written.
                If simples = True And (sistema = "3" Or sistema = "4") Then
                    If VerificaOptante(row("seqsistema").ToString) = 0 Then Continue For
                End If

                ' GravaExtrato returns "" both when it writes a row and when the neighbourhood
                ' filter skips it, and this call does not check the result.
                GravaExtrato(referencia, codigo_geracao, row("contribuinte").ToString, row("sistema").ToString, row("seqsistema").ToString, row("ano").ToString, row("mes").ToString, row("parcela").ToString, row("cddivida").ToString, row("cdsubdivida").ToString, (valorsubtrair), vencimento, vlcorrecao, vlmulta, vljuros, vlsugerido, valorcancelado, bairro, qtd_parcela)


            Next

            Return codigo_geracao

        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    ''' <summary>
    ''' Writes one installment into tb_consulta_debito, or merges it into an existing row for the
    ''' same user, run, taxpayer, system and registration. It returns "" when it writes or skips a
    ''' row and "Erro" on any exception.
    ''' </summary>
    Public Function GravaExtrato(ByVal atualizado As Date, ByVal codigo_geracao As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal valor_correcao As Decimal, ByVal valor_multa As Decimal, ByVal valor_juros As Decimal, ByVal valor_sugerido As Decimal, cancelada As String, bairro As String, qtd_parcela As String)
        Dim enderecoconsulta As String = ""
        Dim pagamento As String = ""
        Dim valorpago As Decimal = 0
        Dim parcelado As String = ""

        Dim situacao As String = ""

        Dim qtd_repetirconsulta As Integer = 0

        Try
            situacao = ""
            enderecoconsulta = ""


            ' The situacao tests run in order, so each later test overrides the earlier ones; with
            ' pagamento empty, the last test makes it "em Débito".
            If parcelado <> "" Then
                situacao = "Parcelado"
            End If

            If pagamento <> "" And valorpago > 0 Then
                situacao = "Pago"
            End If

            If pagamento = "" Then
                situacao = "em Débito"
            End If


            ' For system 1, the address comes from the water connection joined to the street
            ' table, and the first matching row is used.
            If sistema = 1 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    enderecoconsulta = dr("cod_logradouro").ToString & "-" & dr("nome").ToString & ", N.º " & dr("numero").ToString & "   Bairro: " & dr("bairro").ToString


                    ' When a neighbourhood filter is set and the registry row has a different
                    ' non-null bairro, the function returns early and writes nothing. A null
                    ' bairro lets the row through.
                    If bairro <> "" Then
                        If Not IsDBNull(dr("bairro")) Then
                            If dr("bairro") <> bairro Then
                                Return ""
                            End If
                        End If
                    End If
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing

            End If

            ' System 2 reads the IPTU registry for the current exercise (WkExercicio) and adds
            ' block and lot to the address text.
            If sistema = 2 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    enderecoconsulta = dr("codigo_logradouro").ToString & "-" & dr("nome").ToString & ", N.º " & dr("numero").ToString & "   Bairro: " & dr("bairro").ToString & "  Quadra: " & dr("quadra").ToString & "  Lote: " & dr("lote_inscricao").ToString

                    If bairro <> "" Then
                        If Not IsDBNull(dr("bairro")) Then
                            If dr("bairro") <> bairro Then
                                Return ""
                            End If
                        End If
                    End If
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing

            End If

            ' Systems 3 and 4 share the fiscal registry lookup and the same neighbourhood filter.
            If sistema = 3 Or sistema = 4 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    enderecoconsulta = dr("logradouro").ToString & "-" & dr("nome").ToString & ", N.º " & dr("numero").ToString & "   Bairro: " & dr("bairro").ToString
                    If bairro <> "" Then
                        If Not IsDBNull(dr("bairro")) Then
                            If dr("bairro") <> bairro Then
                                Return ""
                            End If
                        End If
                    End If
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing

            End If

            ' System 5 builds the location from the property name and location fields and has no
            ' neighbourhood check of its own.
            If sistema = 5 Then
                Dim ds As New DataSet
                Dim dr As DataRow
                Dim da As SqlClient.SqlDataAdapter
                da = New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                da.Fill(ds)
                If ds.Tables(0).Rows.Count > 0 Then
                    dr = ds.Tables(0).Rows(0)
                    enderecoconsulta = dr("nome_propriedade").ToString & "-" & dr("localizacao").ToString
                End If
                ds = Nothing
                dr = Nothing
                da = Nothing
            End If

            ' If no address was found (unmatched registration or an unhandled system code) while a
            ' neighbourhood filter is active, the row is dropped, because its neighbourhood cannot
            ' be confirmed.
            If enderecoconsulta = "" And bairro <> "" Then
                Return ""
            End If

            ' Merging happens only when a minimum installment count was requested; without it,
            ' every installment becomes its own inserted row.
            If qtd_parcela <> "" Then
                qtd_repetirconsulta = VerificaConsulta(codigo_geracao, contribuinte, sistema, seqsistema)
            End If


            Dim cm As New SqlClient.SqlCommand("", conn)
            ' A zero count means this key is new in this run, so a fresh row is inserted; any
            ' existing row is updated in place.
            If qtd_repetirconsulta = 0 Then
                cm.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"

                cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                cm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cm.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
                cm.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
                cm.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
                cm.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
                cm.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = enderecoconsulta
                cm.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                cm.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valorpago
                If pagamento <> "" Then
                    cm.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                Else
                    cm.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
                End If
                cm.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = parcelado

                ' In merge mode, situacao becomes a counter that starts at 1 instead of the status
                ' text.
                If qtd_parcela <> "" Then
                    situacao = 1
                End If
                cm.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situacao


            Else
                ' Adds this installment's amounts to the existing row and increments the situacao
                ' counter. For example, three installments of 50 for one registration end as one
                ' row with valor 150 and situacao 3.
                cm.CommandText = "update tb_consulta_debito set valor=valor+@valor,correcao=correcao + @correcao,multa=multa + @multa,juros=juros + @juros,valor_corrigido=valor_corrigido + @valor_corrigido ,situacao = convert(integer,situacao) + 1 where usuario=@usuario and codigo_geracao=@codigo_geracao and contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema"
                cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cm.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
                cm.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
                cm.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
                cm.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            End If

            ' Opens the shared connection only if it is closed and closes it after the command,
            ' matching the other helpers.
            If conn.State = ConnectionState.Closed Then conn.Open()
            cm.ExecuteNonQuery()
            conn.Close()

            cm = Nothing

            My.Application.DoEvents()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Counts the rows already written for this user, run, taxpayer, system and registration;
    ''' GravaExtrato uses the count to choose between insert and update.
    ''' </summary>
    Public Function VerificaConsulta(ByVal codigo_geracao As Double, contribuinte As Double, sistema As Integer, cadastro As Double)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_consulta_debito WHERE usuario=@usuario and codigo_geracao=@codigo_geracao and contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Parameters.Add("@codigo_geracao", SqlDbType.BigInt).Value = codigo_geracao
        cm.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro

        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim retorno As Integer = cm.ExecuteScalar()
        conn.Close()
        Return retorno
    End Function


    ''' <summary>
    ''' Returns how many fiscal registrations with this number are marked as Simples optants, by
    ''' either the optante_simples flag or the regime text; GeraTemp treats 0 as not an optant.
    ''' </summary>
    Public Function VerificaOptante(ByVal cadastro As Double)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "Select count(*) from tb_cadastro_fiscal WHERE (optante_simples='S' or regime='SIMPLES NACIONAL') and cadastro=@cadastro"
        cm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim retorno As Integer = cm.ExecuteScalar()
        conn.Close()
        Return retorno
    End Function

    ''' <summary>
    ''' Removes this run's merged groups whose counter is below the threshold, so only registrations
    ''' with at least qtd_parcelas open installments remain. For example, a threshold of 3 removes a
    ''' group with situacao 2. It relies on situacao holding the counter written in merge mode.
    ''' </summary>
    Public Function DeleteConsulta(ByVal codigo_geracao As Double, qtd_parcelas As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario and codigo_geracao=@codigo_geracao and convert(integer,situacao) < @qtd_parcelas"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cm.Parameters.Add("@codigo_geracao", SqlDbType.BigInt).Value = codigo_geracao
        cm.Parameters.Add("@qtd_parcelas", SqlDbType.BigInt).Value = qtd_parcelas
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim retorno As Integer = cm.ExecuteScalar()
        conn.Close()
        Return retorno
    End Function

    ''' <summary>
    ''' Clears every row in tb_consulta_debito for the given user, across all generation codes.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cm As New SqlClient.SqlCommand("", conn)
        cm.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Disables the six filter groups on the form so the inputs cannot change while a report is
    ''' being generated.
    ''' </summary>
    Public Sub Travar()
        FrmRelDevedores.Grupo1.Enabled = False
        FrmRelDevedores.Grupo2.Enabled = False
        FrmRelDevedores.Grupo3.Enabled = False
        FrmRelDevedores.Grupo4.Enabled = False
        FrmRelDevedores.Grupo5.Enabled = False
        FrmRelDevedores.Grupo6.Enabled = False

    End Sub

    ''' <summary>
    ''' Re-enables the six filter groups that Travar disabled.
    ''' </summary>
    Public Sub Destravar()
        FrmRelDevedores.Grupo1.Enabled = True
        FrmRelDevedores.Grupo2.Enabled = True
        FrmRelDevedores.Grupo3.Enabled = True
        FrmRelDevedores.Grupo4.Enabled = True
        FrmRelDevedores.Grupo5.Enabled = True
        FrmRelDevedores.Grupo6.Enabled = True

    End Sub


End Class
