Imports System.Data.SqlClient
''' <summary>
''' Collects paid installments into the work table tb_consulta_debito, keyed by the user in
''' WkCodUsuario, then ranks them per contributor into FrmMaioresPagadores.GridItens. Call order:
''' ConsultaDivida writes the rows, DeletaDivida or DeletaDividaIntervalor keeps only the listed
''' contributors, and deleta drops those the user unchecked. Every method uses the shared conn, and
''' most close it when they finish.
''' </summary>
Public Class dbMaiores_Pagadores

    Protected objGeral As dbGeral

    Public Sub New()

        objGeral = New dbGeral
    End Sub

    ''' <summary>
    ''' Finds the contributor code that owns a registration. System 2 is looked up in
    ''' tb_cadastro_iptu for the current WkExercicio, and any other system is looked up in
    ''' tb_cadastro_financeiro. Only the first matching row counts, and the result is 0 when nothing
    ''' matches.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim inscricao As Integer = 0
        Dim dsFinanceiro As New DataSet
        Dim drFinanceiro As DataRow

        Dim sql As String = ""

        Dim daFinanceiro As SqlDataAdapter
        If sistema = 2 Then 'iptu
            daFinanceiro = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)

            daFinanceiro.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            daFinanceiro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            daFinanceiro = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)

            daFinanceiro.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daFinanceiro.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If


        ' Fill opens the closed shared connection by itself and closes it again, so no explicit
        ' Open is needed here.
        daFinanceiro.Fill(dsFinanceiro)

        If dsFinanceiro.Tables(0).Rows.Count > 0 Then
            drFinanceiro = dsFinanceiro.Tables(0).Rows(0)

            ' The column is read as text and converted to Integer on assignment, so a non-numeric
            ' value throws out of this method.
            inscricao = drFinanceiro.Item("contribuinte").ToString
        End If

        Return inscricao
    End Function

    ''' <summary>
    ''' Sets or clears the "seleciona" checkbox on every grid row. Rows left unchecked are the ones
    ''' deleta later removes from the work table.
    ''' </summary>
    Public Sub MarcarTodos(opcao As Boolean)

        For Each dr As DataGridViewRow In FrmMaioresPagadores.GridItens.Rows
            If opcao Then
                dr.Cells("seleciona").Value = True
            Else
                dr.Cells("seleciona").Value = False
            End If
        Next
    End Sub


    ''' <summary>
    ''' Resets every filter and the result grid. It does not touch the work table, which only
    ''' DeletaDados and the trim methods change.
    ''' </summary>
    Public Sub Limpar()
        FrmMaioresPagadores.TxtConsulta.Text = ""
        FrmMaioresPagadores.TxtContribuinte.Text = ""
        FrmMaioresPagadores.CmbContribuinte.SelectedValue = -1
        FrmMaioresPagadores.CmbSistema.SelectedValue = -1
        FrmMaioresPagadores.TxtCadastro.Text = ""
        FrmMaioresPagadores.TxtAno.Text = ""
        FrmMaioresPagadores.TxtAnoFin.Text = ""
        FrmMaioresPagadores.TxtMes.Text = ""
        FrmMaioresPagadores.TxtParcela.Text = ""
        FrmMaioresPagadores.TxtCodDivida.Text = ""
        FrmMaioresPagadores.TxtCodSubDivida.Text = ""
        FrmMaioresPagadores.TxtRetorno.Text = ""
        FrmMaioresPagadores.GridItens.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Clears only the period and debt-code filters and the grid. Contributor, system,
    ''' registration, query text and TxtRetorno are kept, so a new search can run for the same
    ''' taxpayer.
    ''' </summary>
    Public Sub Limpar1()

        FrmMaioresPagadores.TxtAno.Text = ""
        FrmMaioresPagadores.TxtAnoFin.Text = ""
        FrmMaioresPagadores.TxtMes.Text = ""
        FrmMaioresPagadores.TxtParcela.Text = ""
        FrmMaioresPagadores.TxtCodDivida.Text = ""
        FrmMaioresPagadores.TxtCodSubDivida.Text = ""

        FrmMaioresPagadores.GridItens.Rows.Clear()

    End Sub
    ''' <summary>
    ''' Returns the description of a tax for one fiscal year, system and code, or Nothing when no
    ''' row matches.
    ''' </summary>
    Public Function BuscaTributo(exercicio As Integer, sistema As Integer, Tributo As Integer)
        Dim nome As String
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo" 'consulta certa
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        nome = cmd.ExecuteScalar
        ' Closes the shared connection every time, even when it was already open on entry.
        conn.Close()
        Return nome
    End Function
    ''' <summary>
    ''' Binds the contributor combo to contributors whose dt_exclusao is null, sorted by name, with
    ''' the code as the value. A failing query is swallowed and leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaContribuinte()

        Try

            Dim daLog As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dsLog As New DataSet
            daLog.Fill(dsLog)

            FrmMaioresPagadores.CmbContribuinte.DataSource = dsLog.Tables(0).DefaultView
            FrmMaioresPagadores.CmbContribuinte.DisplayMember = "nome" 'carrega a descricao
            FrmMaioresPagadores.CmbContribuinte.ValueMember = "codigo"    'carrega codigo

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Binds the system combo with a label built as "code - description". In SQL Server, a cast to
    ''' varchar(max) keeps the whole description.
    ''' </summary>
    Public Sub AlimentaSistema()

        Try

            Dim daLog As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dsLog As New DataSet
            daLog.Fill(dsLog)

            FrmMaioresPagadores.CmbSistema.DataSource = dsLog.Tables(0).DefaultView
            FrmMaioresPagadores.CmbSistema.DisplayMember = "coluna12" 'carrega a descricao
            FrmMaioresPagadores.CmbSistema.ValueMember = "codigo"    'carrega codigo

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Checks that a contributor code exists. It returns "Erro" when the count is zero and an empty
    ''' string otherwise, so callers test the text rather than reading a name.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Integer)
        Dim nome As Integer
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo" 'consulta certa
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        nome = cmd.ExecuteScalar
        conn.Close()
        If nome = 0 Then
            Return "Erro"

        Else
            Return ""

        End If
    End Function
    ''' <summary>
    ''' Builds one filtered query over paid installments and copies each returned row into the work
    ''' table through GravaExtrato. Only filters with non-empty text add a clause, and each added
    ''' clause gets its matching parameter below, so the two sets of If blocks must stay in step.
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, maiores As String, codigo_geracao As Integer, data_ini As Date, data_fin As Date, ano_final As String)
        Dim parcelando As Boolean
        Dim contador As Integer = 0
        Dim total As Integer
        Dim valor, valor_pago, multas, correcao, juros, valor_sugerido, valor_cancelado, vl_pagamento As Decimal
        valor = 0 : correcao = 0 : juros = 0
        valor_pago = 0
        multas = 0
        correcao = 0
        juros = 0
        valor_sugerido = 0
        valor_cancelado = 0
        vl_pagamento = 0
        Dim inscricao As String = ""
        Dim retorno As String = ""
        ' For a String, comparing with Nothing is also true for "", so this only turns a Nothing
        ' argument into "" before the <> "" tests.
        If sistema = Nothing Then
            sistema = ""
        End If

        If maiores <> "" Then
            total = maiores
        Else
            total = 0
        End If
        Dim dsFinanceiro As New DataSet
        Dim drFinanceiro As DataRow

        Dim sql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null"
        If contribuinte <> "" Then

            sql = sql & " and contribuinte = @contribuinte"
        End If

        If sistema <> "" Then

            sql = sql & " and sistema = @sistema"
        End If

        If cadastro <> "" Then

            sql = sql & " and seqsistema = @cadastro"
        End If

        ' Year filter cases: with only ano set, the year must equal it. With ano=A and
        ' ano_final=B, A <= ano <= B. With only ano_final set, the year has only an upper bound of
        ' ano_final.
        If ano <> "" Then
            If ano_final = "" Then
                sql = sql & " and ano = @ano"
            Else
                sql = sql & " and ano >= @ano and ano <= @ano_final"
            End If
        Else
            If ano_final <> "" Then
                sql = sql & " and ano <= @ano_final"
            End If
        End If

        If mes <> "" Then

            sql = sql & " and mes = @mes"
        End If

        If parcela <> "" Then

            sql = sql & " and parcela = @parcela"
        End If

        If coddivida <> "" Then

            sql = sql & " and cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then

            sql = sql & " and cdsubdivida = @codsubdivida"
        End If

        ' This clause is always added. BETWEEN includes both payment dates, and valor_pago > 0
        ' drops unpaid installments.
        sql = sql & " and  pagamento BETWEEN @data_ini and @data_fin and valor_pago > 0 "


        ' The sort groups each contributor's rows together, so the work table is written
        ' contributor by contributor.
        sql = sql & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"


        Try

            Dim daFinanceiro As New SqlDataAdapter(sql, conn)

            If contribuinte <> "" Then

                ' Text filters are bound to numeric parameter types. Non-numeric text makes Fill
                ' throw, and the outer Catch shows "Erro na Consulta!".
                daFinanceiro.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If

            If sistema <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If

            If cadastro <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            If ano <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If mes <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            If ano_final <> "" Then

                daFinanceiro.SelectCommand.Parameters.Add("@ano_final", SqlDbType.Int).Value = ano_final
            End If




            daFinanceiro.SelectCommand.Parameters.Add("@data_ini", SqlDbType.Date).Value = data_ini
            daFinanceiro.SelectCommand.Parameters.Add("@data_fin", SqlDbType.Date).Value = data_fin

            daFinanceiro.Fill(dsFinanceiro)

            ' The grid is emptied here but is not refilled by this method. The ranking methods
            ' fill it from the work table afterwards.
            FrmMaioresPagadores.GridItens.Rows.Clear()

            For Each drFinanceiro In dsFinanceiro.Tables(0).Rows
                ' VB's And evaluates both sides. A row is skipped only when valor_pago is null and
                ' the installment is 0.
                If IsDBNull(drFinanceiro.Item("valor_pago")) And drFinanceiro.Item("parcela").ToString = 0 Then
                Else


                    If Not IsDBNull(drFinanceiro.Item("valor_pago")) Then
                        vl_pagamento = drFinanceiro.Item("valor_pago").ToString
                    Else
                        vl_pagamento = 0
                    End If

                    If Not IsDBNull(drFinanceiro.Item("data_inscricao_divida")) Then
                        inscricao = drFinanceiro.Item("data_inscricao_divida").ToString
                    Else
                        inscricao = ""
                    End If
                    valor_sugerido = vl_pagamento + correcao + multas + juros

                    ' The paid amount goes into the valor argument and the payment date into the
                    ' vencimento argument. The string columns are converted to GravaExtrato's
                    ' numeric and date parameters at this call, inside this Try.
                    retorno = GravaExtrato(drFinanceiro.Item("contribuinte").ToString, drFinanceiro.Item("sistema").ToString, drFinanceiro.Item("seqsistema").ToString, drFinanceiro.Item("ano").ToString, drFinanceiro.Item("mes").ToString, drFinanceiro.Item("parcela").ToString, drFinanceiro.Item("cddivida").ToString, drFinanceiro.Item("cdsubdivida").ToString, vl_pagamento, drFinanceiro.Item("pagamento").ToString, correcao, multas, juros, valor_sugerido, codigo_geracao, parcelando)
                    ' The first failed insert stops the loop and shows a message. Rows already
                    ' inserted stay in the work table until DeletaDados or the trim methods run.
                    If retorno = "Erro" Then
                        MsgBox("Erro na Geração dos dados, entre em contato com o suporte técnico!")
                        Exit For
                    Else
                        ' Lets the form repaint and respond while many rows are inserted one by
                        ' one.
                        My.Application.DoEvents()
                    End If

                End If
13:
            Next


        Catch
            MsgBox("Erro na Consulta!")

        End Try

    End Sub


    ''' <summary>
    ''' Inserts one work-table row for the current user. It returns codigo_geracao on success and
    ''' the string "Erro" on any exception. The function has no declared type, so callers compare
    ''' the result as text.
    ''' </summary>
    Public Function GravaExtrato(contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, valor As Decimal, vencimento As Date, valor_correcao As Decimal, valor_multa As Decimal, valor_juros As Decimal, valor_sugerido As Decimal, codigo_geracao As Integer, nao_cda As Boolean)

        Dim situacao As String = "em Débito"
        Dim endereco_localizacao As String = ""
        Try


            endereco_localizacao = ""
            ' When nao_cda is set, the row's situacao carries the note that no certidão was
            ' issued.
            If nao_cda Then
                situacao = "em Débito / não emitido CDA!"
            End If
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"

            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' The vencimento argument is written to both vencimento and pagamento. When called
            ' from ConsultaDivida, this value is the payment date.
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = valor_correcao
            cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = valor_multa
            cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = valor_juros
            ' valor_corrigido stores valor_sugerido. DeletaDividaIntervalor sums this column when
            ' tipo is not "valor".
            cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_sugerido
            cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
            ' SqlDbType.Date keeps only the day part of the current time.
            cmd.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = Date.Now
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = 0
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = vencimento
            ' New rows get an empty parcelado rather than NULL. This lets deleta_registro's
            ' parcelado <> 'S' test match them, because a NULL would not match in SQL.
            cmd.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = ""
            cmd.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situacao

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Return codigo_geracao

        Catch ex As Exception
            Return "Erro"

        End Try

    End Function
    ''' <summary>
    ''' Deletes every work-table row of the given user, whatever its generation code, so a new
    ''' search starts from an empty set.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer, codigo_geracao As Integer)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes all of one contributor's work-table rows for the given user. The Double code is
    ''' bound to an Int parameter.
    ''' </summary>
    Public Sub DeletaDados_Selecao(id_usuario As Integer, contribuinte As Double)

        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario and contribuinte = @contribuinte"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' For each grid row whose "seleciona" box is unchecked, deletes that contributor's rows for
    ''' the current user. The grid rows themselves stay on screen.
    ''' </summary>
    Public Sub deleta()
        For Each dr As DataGridViewRow In FrmMaioresPagadores.GridItens.Rows
            If dr.Cells("seleciona").Value = False Then
                DeletaDados_Selecao(WkCodUsuario, dr.Cells("contribuinte").Value)
            End If

        Next
    End Sub

    ''' <summary>
    ''' Ranks contributors by the sum of valor, which is the paid amount written by GravaExtrato,
    ''' and lists them in the grid, highest first. When devedores &gt; 0 only the top devedores rows
    ''' are taken, and with 0 or less every contributor is listed. The contributors shown are
    ''' marked, and all other rows of the user are then deleted.
    ''' </summary>
    Public Sub DeletaDivida(tipo As String, devedores As Integer, codigo_geracao As Integer)
        Dim ds As New DataSet
        Dim sql As String
        Dim contador As Double = 0

        If devedores > 0 Then
            ' Example with devedores=3 and totals 900, 700, 500, 300 and 100: TOP returns the
            ' first three. They get sequencia 0, 1 and 2, and the rows of the 300 and 100
            ' contributors are deleted by deleta_registro.
            sql = "select top (@devedores) usuario,contribuinte,sum(valor" & ") as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"

        Else
            sql = "select usuario,contribuinte,sum(valor" & ") as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte order by total DESC"
        End If


        Dim checkcell As DataGridViewCheckBoxCell
        Dim cell1 As DataGridViewCell
        Dim cell2 As DataGridViewCell
        Dim cell3 As DataGridViewCell

        Try

            Dim da As New SqlDataAdapter(sql, conn)
            If devedores > 0 Then
                da.SelectCommand.Parameters.Add("@devedores", SqlDbType.Int).Value = devedores
            End If
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da.Fill(ds)

            ' Cells are added by position, so each new row fills the grid's first four columns in
            ' this order: checkbox, contributor code, name and total.
            FrmMaioresPagadores.GridItens.Rows.Clear()

            For Each dr As DataRow In ds.Tables(0).Rows


                Dim odgvRowLinha As New DataGridViewRow


                checkcell = New DataGridViewCheckBoxCell
                ' Every listed contributor starts checked, so deleta removes nothing until the
                ' user unchecks a row.
                checkcell.Value = True
                odgvRowLinha.Cells.Add(checkcell)

                cell1 = New DataGridViewTextBoxCell
                cell1.Value = dr("contribuinte").ToString
                odgvRowLinha.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell
                ' Looks up one name per grid row, which adds a database round trip for every
                ' contributor listed.
                cell2.Value = BuscaNomeContribuinte(dr("contribuinte"))
                odgvRowLinha.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell
                cell3.Value = dr("total").ToString
                odgvRowLinha.Cells.Add(cell3)


                My.Application.DoEvents()

                FrmMaioresPagadores.GridItens.Rows.Add(odgvRowLinha)
                ' Marks the contributor's rows with parcelado 'S' and their zero-based rank. This
                ' must happen before deleta_registro, which keeps only rows marked 'S'.
                atualiza_registro(dr("contribuinte").ToString, contador)
                contador = contador + 1
                odgvRowLinha = Nothing
13:

            Next
            ' Runs only after every listed contributor is marked. If the loop throws, the Catch
            ' skips this step, and unlisted rows stay in the work table.
            deleta_registro(codigo_geracao)
        Catch
            MsgBox("Erro na Consulta!")
        End Try

    End Sub
    ''' <summary>
    ''' Like DeletaDivida, but it keeps contributors whose total lies between valor_inicial and
    ''' valor_final, both ends included. Example: with 1000 and 5000, a total of 1000 is listed and
    ''' 5000.01 is not. tipo "valor" sums valor, and any other tipo sums valor_corrigido.
    ''' </summary>
    Public Sub DeletaDividaIntervalor(tipo As String, valor_inicial As Decimal, valor_final As Decimal, codigo_geracao As Integer)
        Dim ds As New DataSet
        Dim sql As String
        Dim contador As Double = 0

        If tipo = "valor" Then
            sql = "select usuario,contribuinte,sum(valor" & ") as total from tb_consulta_debito where usuario = @usuario " & _
                    " group by usuario,contribuinte having sum(valor) >= @valor_ini and sum(Valor) <= @valor_fin order by total DESC"
        Else
            sql = "select usuario,contribuinte,sum(valor_corrigido) as total from tb_consulta_debito where usuario = @usuario group by usuario,contribuinte " & _
                  "having sum(valor_corrigido) >= @valor_ini and sum(valor_corrigido) <= @valor_fin order by total DESC"

        End If


        Dim checkcell As DataGridViewCheckBoxCell
        Dim cell1 As DataGridViewCell
        Dim cell2 As DataGridViewCell
        Dim cell3 As DataGridViewCell

        Try

            Dim da As New SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            da.SelectCommand.Parameters.Add("@valor_ini", SqlDbType.Decimal).Value = valor_inicial
            da.SelectCommand.Parameters.Add("@valor_fin", SqlDbType.Decimal).Value = valor_final
            da.Fill(ds)

            FrmMaioresPagadores.GridItens.Rows.Clear()

            For Each dr As DataRow In ds.Tables(0).Rows


                Dim odgvRowLinha As New DataGridViewRow


                checkcell = New DataGridViewCheckBoxCell
                checkcell.Value = True
                odgvRowLinha.Cells.Add(checkcell)

                cell1 = New DataGridViewTextBoxCell
                cell1.Value = dr("contribuinte").ToString
                odgvRowLinha.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell
                cell2.Value = BuscaNomeContribuinte(dr("contribuinte"))
                odgvRowLinha.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell
                cell3.Value = dr("total").ToString
                odgvRowLinha.Cells.Add(cell3)


                My.Application.DoEvents()

                FrmMaioresPagadores.GridItens.Rows.Add(odgvRowLinha)

                ' The rank stored in sequencia follows the descending order of the total.
                atualiza_registro(dr("contribuinte").ToString, contador)
                contador = contador + 1
                odgvRowLinha = Nothing
13:

            Next
            deleta_registro(codigo_geracao)
        Catch
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Sets parcelado to 'S' and sequencia to the given rank on every row of one contributor for
    ''' the current user. In the trim methods, rows marked this way survive deleta_registro.
    ''' </summary>
    Public Sub atualiza_registro(contribuinte As Double, sequencia As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_consulta_debito set parcelado = 'S',sequencia=@sequencia where  contribuinte = @contribuinte and usuario = @usuario"
        cmd.Parameters.Add("@sequencia", SqlDbType.Int).Value = sequencia
        cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Deletes the current user's rows that were not marked 'S' by atualiza_registro. The
    ''' codigo_geracao argument is not used in the filter, so every generation of the user is
    ''' trimmed.
    ''' </summary>
    Public Sub deleta_registro(codigo_geracao As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito where parcelado <> 'S' and usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Returns the contributor's name, or an empty string when the code is missing, the name is
    ''' null or the query fails. Because of this, a grid cell is never left without a value.
    ''' </summary>
    Public Function BuscaNomeContribuinte(codigo As Integer)
        Try
            Dim descricao As String = ""
            Dim dsFinanceiro As New DataSet
            Dim drFinanceiro As DataRow
            Dim daFinanceiro As New SqlDataAdapter("Select nome from tb_contribuinte where codigo = @codigo", conn)
            daFinanceiro.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            daFinanceiro.Fill(dsFinanceiro)

            If dsFinanceiro.Tables(0).Rows.Count > 0 Then
                drFinanceiro = dsFinanceiro.Tables(0).Rows(0)

                If Not IsDBNull(drFinanceiro.Item("nome")) Then
                    descricao = drFinanceiro.Item("nome").ToString
                Else
                    descricao = ""
                End If
            End If
            Return descricao
        Catch EX As Exception
            Return ""
        End Try
    End Function
End Class
