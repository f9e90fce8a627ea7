Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Holds the payment-reversal operations for the reversal screen. Every method reads or writes the
''' controls of FrmEstorno_Receitas directly and runs its SQL on the one shared connection
''' CadSis.conn, which each step opens only when it finds it closed. Many steps close it again when
''' they finish, so the next step has to reopen it.
''' </summary>
Public Class dbEstorno_Receitas
    ''' <summary>
    ''' Resets the search filters and the results grid. The exclusion date goes back to the current
    ''' date and time, both combos are set to SelectedValue -1, and the text filters are emptied.
    ''' </summary>
    Sub Limpar()
        FrmEstorno_Receitas.TxtDataExclusao.Value = Now
        FrmEstorno_Receitas.CmbContribuinte.SelectedValue = -1
        FrmEstorno_Receitas.CmbSistema.SelectedValue = -1
        FrmEstorno_Receitas.TxtCadastro.Text = ""
        FrmEstorno_Receitas.TxtAno.Text = ""
        FrmEstorno_Receitas.TxtMes.Text = ""
        FrmEstorno_Receitas.TxtParcela.Text = ""
        FrmEstorno_Receitas.TxtCodDivida.Text = ""
        FrmEstorno_Receitas.TxtCodSubDivida.Text = ""
        FrmEstorno_Receitas.GridItens.DataSource = Nothing
        FrmEstorno_Receitas.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Finds a paid record in tb_cadastro_financeiro by its nossonumero and copies its key fields
    ''' into the screen filters. It returns "" on success. It returns "Erro" on any exception, which
    ''' includes the case where no paid row matches, because Rows(0) then throws.
    ''' </summary>
    Function BuscaNossoNumero(ByVal nossonumero As Integer)
        Try
            Dim TabelaTemp As New DataSet
            ' The "not pagamento is null" condition limits the lookup to records that already have
            ' a payment date, so an unpaid slip returns "Erro".
            Dim adp As New SqlDataAdapter("Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and not pagamento is null", CadSis.conn)
            adp.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            adp.Fill(TabelaTemp)
            Dim RegTemp As DataRow
            ' Only the first matching row is used if more than one has the same nossonumero.
            RegTemp = TabelaTemp.Tables(0).Rows(0)
            ' Each field is copied only when its column is not null. A null column leaves whatever
            ' value the control already held, so calling Limpar first avoids mixing values from an
            ' earlier search.
            If Not IsDBNull(RegTemp.Item("sistema")) Then FrmEstorno_Receitas.CmbSistema.SelectedValue = RegTemp.Item("sistema")
            If Not IsDBNull(RegTemp.Item("seqsistema")) Then FrmEstorno_Receitas.TxtCadastro.Text = RegTemp.Item("seqsistema").ToString
            If Not IsDBNull(RegTemp.Item("ano")) Then FrmEstorno_Receitas.TxtAno.Text = RegTemp.Item("ano").ToString
            If Not IsDBNull(RegTemp.Item("mes")) Then FrmEstorno_Receitas.TxtMes.Text = RegTemp.Item("mes").ToString
            If Not IsDBNull(RegTemp.Item("parcela")) Then FrmEstorno_Receitas.TxtParcela.Text = RegTemp.Item("parcela").ToString
            If Not IsDBNull(RegTemp.Item("cddivida")) Then FrmEstorno_Receitas.TxtCodDivida.Text = RegTemp.Item("cddivida").ToString
            If Not IsDBNull(RegTemp.Item("cdsubdivida")) Then FrmEstorno_Receitas.TxtCodSubDivida.Text = RegTemp.Item("cdsubdivida").ToString
            If Not IsDBNull(RegTemp.Item("contribuinte")) Then FrmEstorno_Receitas.CmbContribuinte.SelectedValue = CInt(RegTemp.Item("contribuinte"))
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Fills the system combo from tb_sistemas in code order. Each item shows the code and
    ''' description joined by " - ", while its value is the code, so code 3 with description "Taxas"
    ''' displays as "3 - Taxas" and has value 3.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim adp As SqlDataAdapter
            ' CAST to varchar(max) keeps the whole description in the combo text.
            adp = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim TabelaTemp As New DataSet
            adp.Fill(TabelaTemp)
            FrmEstorno_Receitas.CmbSistema.DataSource = TabelaTemp.Tables(0).DefaultView
            FrmEstorno_Receitas.CmbSistema.DisplayMember = "coluna12"
            FrmEstorno_Receitas.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the contributor combo with contributors that have no dt_exclusao, sorted by name. The
    ''' combo's value is codigo, which is also the value that BuscaNossoNumero assigns and that
    ''' ConsultaDivida filters on.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim adp As SqlDataAdapter
            adp = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", CadSis.conn)
            Dim TabelaTemp As New DataSet
            adp.Fill(TabelaTemp)
            FrmEstorno_Receitas.CmbContribuinte.DataSource = TabelaTemp.Tables(0).DefaultView
            FrmEstorno_Receitas.CmbContribuinte.DisplayMember = "nome"
            FrmEstorno_Receitas.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists reversible items in GridItens, in one of two modes chosen by the dam flag. In debt
    ''' mode it lists paid records from tb_cadastro_financeiro. In DAM mode it lists payment entries
    ''' from tb_dam_baixa. Every filter is passed as a string, and an empty string means "no
    ''' filter".
    ''' </summary>
    Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal dam As String, ByVal id_dam As String)
        ' The dam string must convert with CBool, for example "True", "False" or a numeric string.
        ' This check sits outside the Try, so a value that cannot be converted raises an exception
        ' to the caller.
        If Not CBool(dam) Then
            Dim DrTemp As New DataSet
            ' The base query accepts only records whose payment year equals CadSis.WkExercicio,
            ' that are not cancelled and that have a valor_pago. A record paid in another year
            ' does not appear, even when every other filter matches.
            Dim dtTemp As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,pagamento from tb_cadastro_financeiro where year(pagamento) = @exercicio and data_cancelamento is null and not valor_pago is null"
            ' Each non-empty filter adds an AND clause here, and the matching parameter is added
            ' further down under the same condition, so the two lists must stay in step. For
            ' example, with only contribuinte "15" and mes "3" set, the SQL gains "and
            ' contribuinte = @contribuinte and mes = @mes", and those two parameters are added
            ' alongside @exercicio.
            If contribuinte <> "" Then dtTemp += " and contribuinte = @contribuinte"
            If sistema <> "" Then dtTemp += " and sistema = @sistema"
            If cadastro <> "" Then dtTemp += " and seqsistema = @cadastro"
            If ano <> "" Then dtTemp += " and ano = @ano"
            If mes <> "" Then dtTemp += " and mes = @mes"
            If parcela <> "" Then dtTemp += " and parcela = @parcela"
            If coddivida <> "" Then dtTemp += " and cddivida = @coddivida"
            If codsubdivida <> "" Then dtTemp += " and cdsubdivida = @codsubdivida"
            Try
                Dim adp As New SqlDataAdapter(dtTemp, CadSis.conn)
                ' String values are assigned to Int or BigInt parameters and are converted when
                ' the query runs. Non-numeric text makes Fill throw, and the Catch empties the
                ' grid and reports the error.
                adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                If contribuinte <> "" Then adp.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                If sistema <> "" Then adp.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                If cadastro <> "" Then adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                If ano <> "" Then adp.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                If mes <> "" Then adp.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                If parcela <> "" Then adp.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                If coddivida <> "" Then adp.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
                If codsubdivida <> "" Then adp.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
                adp.Fill(DrTemp)
                With FrmEstorno_Receitas.GridItens
                    ' The columns are cleared before binding so that the grid regenerates one
                    ' column per selected field. The index-based widths and headers below follow
                    ' the order of the SELECT list, so reordering that list means renumbering
                    ' these lines.
                    .Columns.Clear()
                    .DataSource = DrTemp.Tables(0)
                    .Columns(0).Width = 70
                    .Columns(0).HeaderText = "Contribuinte"
                    .Columns(1).Width = 47
                    .Columns(1).HeaderText = "Sistema"
                    .Columns(2).Width = 85
                    .Columns(2).HeaderText = "Cadastro/Guia"
                    .Columns(3).Width = 40
                    .Columns(3).HeaderText = "Ano"
                    .Columns(4).Width = 35
                    .Columns(4).HeaderText = "Mês"
                    .Columns(5).Width = 50
                    .Columns(5).HeaderText = "Parcela"
                    .Columns(6).Width = 45
                    .Columns(6).HeaderText = "Dívida"
                    .Columns(7).Width = 65
                    .Columns(7).HeaderText = "Sub-Dívida"
                    .Columns(8).Width = 75
                    .Columns(8).HeaderText = "Valor"
                    .Columns(9).Width = 75
                    .Columns(9).HeaderText = "Vencimento"
                    .Columns(10).Width = 83
                    .Columns(10).HeaderText = "Valor Pago"
                    .Columns(11).Width = 78
                    .Columns(11).HeaderText = "Pagamento"
                End With
                ' Each cell takes the column's ToString value, so a DBNull field becomes an empty
                ' string.
                For Each RegTemp As DataRow In DrTemp.Tables(0).Rows
                    Dim NewRow As New DataGridViewRow
                    Dim Cell As DataGridViewCell

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("contribuinte").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("sistema").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("seqsistema").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("ano").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("mes").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("parcela").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("cddivida").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("cdsubdivida").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("valor").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("vencimento").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("valor_pago").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("pagamento").ToString
                    NewRow.Cells.Add(Cell)
                Next
            Catch ex As Exception
                FrmEstorno_Receitas.GridItens.DataSource = Nothing
                MsgBox("Erro na Consulta - Verifique os filtros informados!")
            End Try
        Else
            ' DAM mode ignores every filter except id_dam and contribuinte.
            Dim DrTemp As New DataSet
            ' The join to tb_dam exists so the contributor filter can use tb_dam.contribuinte.
            ' Only entries whose data_exclusao is null are listed, which means a DAM already
            ' reversed by GravarExtornoBaixaDam no longer appears.
            Dim dtTemp As String = "Select tb_dam_baixa.id,tb_dam_baixa.id_dam,tb_dam_baixa.data_pagamento,tb_dam_baixa.data_credito,tb_dam_baixa.valor_pago from tb_dam_baixa inner join tb_dam on tb_dam_baixa.id_dam = tb_dam.id where data_exclusao is null"
            If id_dam <> "" Then dtTemp += " and id_dam = @id_dam"
            If contribuinte <> "" Then dtTemp += " and tb_dam.contribuinte = @contribuinte"
            ' The ORDER BY is appended after all the optional filters, because it must come last
            ' in the statement.
            dtTemp += " order by id_dam"

            Try
                Dim adp As New SqlDataAdapter(dtTemp, CadSis.conn)
                If id_dam <> "" Then adp.SelectCommand.Parameters.Add("@id_dam", SqlDbType.Int).Value = id_dam
                If contribuinte <> "" Then adp.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                adp.Fill(DrTemp)
                With FrmEstorno_Receitas.GridItens
                    .Columns.Clear()
                    .DataSource = DrTemp.Tables(0)
                    ' Five columns are set here, in the order of the SELECT list: the tb_dam_baixa
                    ' id, the DAM number, the payment date, the credit date and the amount paid.
                    .Columns(0).Width = 100
                    .Columns(0).HeaderText = "ID"
                    .Columns(1).Width = 150
                    .Columns(1).HeaderText = "DAM N.º"
                    .Columns(2).Width = 150
                    .Columns(2).HeaderText = "Data de Pagamento"
                    .Columns(3).Width = 150
                    .Columns(3).HeaderText = "Data do Crédito"
                    .Columns(4).Width = 150
                    .Columns(4).HeaderText = "Valor Pago"
                End With
                ' Each result row is copied as text into a new grid row, with its cells in the
                ' same order as the columns configured above.
                For Each RegTemp As DataRow In DrTemp.Tables(0).Rows
                    Dim NewRow As New DataGridViewRow
                    Dim Cell As DataGridViewCell
                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("id").ToString
                    NewRow.Cells.Add(Cell)
                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("id_dam").ToString
                    NewRow.Cells.Add(Cell)
                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("data_pagamento").ToString
                    NewRow.Cells.Add(Cell)
                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("data_credito").ToString
                    NewRow.Cells.Add(Cell)

                    Cell = New DataGridViewTextBoxCell
                    Cell.Value = RegTemp.Item("valor_pago").ToString
                    NewRow.Cells.Add(Cell)

                    FrmEstorno_Receitas.GridItens.Rows.Add(NewRow)
                Next

            Catch ex As Exception
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Reverses the payment of a single debt record. It reads the stored record, logs a copy in
    ''' tb_extorno_baixa, writes the reversal header through GravarEstorno and the installment
    ''' snapshot through GravarEstornoDetalhes, and then nulls the payment fields in
    ''' tb_cadastro_financeiro and tb_cadastro_financeiro_seq. It returns "" on success, "Erro" on
    ''' an exception, or the result of GravaPagamentoParcelas when parcela is 0.
    ''' </summary>
    Function GravarExtornoBaixa(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal dt_exclusao As Date, ByVal valor As Decimal, ByVal valor_pago As Decimal, ByVal dt_pagamento As Date)
        Try
            Dim RetornoExtorno As Integer = 0
            Dim RetornoExtornoDet As String = ""
            Dim cadastro_financeiro As New DataSet
            Dim command As New SqlCommand("", CadSis.conn)
            Dim adp As New SqlDataAdapter("Select * from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", CadSis.conn)
            adp.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            adp.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adp.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            adp.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            adp.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            adp.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            adp.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            adp.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' The record is read first, so that the log row stores the values saved in the
            ' database rather than the ones passed in by the caller.
            adp.Fill(cadastro_financeiro)
            Dim RegTemp As DataRow
            ' If no record matches the full key, Rows(0) throws and the method returns "Erro"
            ' before anything is written.
            RegTemp = cadastro_financeiro.Tables(0).Rows(0)
            command.CommandText = "insert into tb_extorno_baixa (contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,vencimento,pagamento,id_banco_baixa,id_usuario_baixa,tipo_baixa,dt_exclusao,id_usuario_exclusao) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@vencimento,@pagamento,@id_banco_baixa,@id_usuario_baixa,@tipo_baixa,@dt_exclusao,@id_usuario_exclusao)"
            ' These values are converted from strings to the parameter types when the insert runs.
            command.Parameters.Add("@contribuinte", SqlDbType.Int).Value = RegTemp.Item("contribuinte").ToString
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = RegTemp.Item("sistema").ToString
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = RegTemp.Item("seqsistema").ToString
            command.Parameters.Add("@ano", SqlDbType.Int).Value = RegTemp.Item("ano").ToString
            command.Parameters.Add("@mes", SqlDbType.Int).Value = RegTemp.Item("mes").ToString
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = RegTemp.Item("parcela").ToString
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = RegTemp.Item("cddivida").ToString
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = RegTemp.Item("cdsubdivida").ToString
            command.Parameters.Add("@valor", SqlDbType.Decimal).Value = RegTemp.Item("valor").ToString
            command.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = RegTemp.Item("valor_pago").ToString
            command.Parameters.Add("@vencimento", SqlDbType.Date).Value = RegTemp.Item("vencimento").ToString
            command.Parameters.Add("@pagamento", SqlDbType.Date).Value = RegTemp.Item("pagamento").ToString
            command.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = RegTemp.Item("id_banco_baixa")
            ' A null id_usuario_baixa or tipo_baixa is logged as 0 instead of null.
            If Not IsDBNull(RegTemp.Item("id_usuario_baixa")) Then
                command.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = RegTemp.Item("id_usuario_baixa").ToString
            Else
                command.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = 0
            End If
            If Not IsDBNull(RegTemp.Item("tipo_baixa")) Then
                command.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = RegTemp.Item("tipo_baixa").ToString
            Else
                command.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = 0
            End If

            command.Parameters.Add("@dt_exclusao", SqlDbType.Date).Value = dt_exclusao
            ' The user who performs the reversal is recorded as CadSis.WkCodUsuario.
            command.Parameters.Add("@id_usuario_exclusao", SqlDbType.Int).Value = CadSis.WkCodUsuario
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            command.ExecuteNonQuery()
            ' The header is tagged "Baixa" and carries the caller's valor, valor_pago and
            ' dt_pagamento, not the stored values. GravarEstorno closes the connection before it
            ' returns.
            RetornoExtorno = GravarEstorno(dt_exclusao, "Baixa", contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_pago, dt_pagamento)
            ' Details are written only when the header returned a positive id. If the header
            ' returned 0 or -99, RetornoExtornoDet is set to "Erro", so the clearing below is
            ' skipped.
            If RetornoExtorno > 0 Then
                RetornoExtornoDet = GravarEstornoDetalhes(RetornoExtorno, dt_exclusao.Date, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            Else
                RetornoExtornoDet = "Erro"
            End If
            ' Payment data is cleared only after the detail snapshot has been written, because
            ' that snapshot copies the paid values that the updates below remove.
            If RetornoExtornoDet = "" Then
                Dim command2 As New SqlCommand("", CadSis.conn)
                ' Every payment-related column is set to null, which returns the record to unpaid.
                ' Because the debt search requires valor_pago, the record then drops out of
                ' ConsultaDivida's debt mode.
                command2.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                command2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                command2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                command2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                command2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                command2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                command2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                command2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                command2.Connection = CadSis.conn
                command2.ExecuteNonQuery()

                Dim command3 As New SqlCommand("", CadSis.conn)
                ' The installment rows with the same key are cleared as well, but only those
                ' without a data_cancelamento.
                command3.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
                command3.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                command3.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                command3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                command3.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                command3.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command3.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                command3.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                command3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                command3.Connection = CadSis.conn
                command3.ExecuteNonQuery()
                ' The connection is closed before GravaPagamentoParcelas runs, and that method
                ' opens the connection again itself.
                CadSis.conn.Close()
                ' When the reversed record has parcela 0, the payment date is also cleared on that
                ' debt's higher-numbered installments. The result of that call becomes the return
                ' value.
                If parcela = 0 Then RetornoExtornoDet = GravaPagamentoParcelas(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            End If

            Return RetornoExtornoDet
        Catch ex As Exception
            ' The shared connection is closed on any failure. The commands run without a
            ' transaction, so writes that already finished stay in place.
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reverses a DAM payment. It writes one header for the DAM. Then, for each row of
    ''' tb_dam_detalhes whose id equals the DAM number, it snapshots the installments, clears the
    ''' payment data of that debt and of its installments, and finally marks the tb_dam_baixa entry
    ''' identified by id as excluded. It returns "" on success or "Erro" on an exception.
    ''' </summary>
    Function GravarExtornoBaixaDam(ByVal id As Double, ByVal dam As Double, ByVal data_exclusao As Date, ByVal valor_pago As Decimal, ByVal pagamento As Date)
        Try
            Dim RetornoExtorno As Integer = 0
            Dim RetornoExtornoDet As String = ""
            ' The header reuses the debt layout. Contribuinte, sistema, ano, mes, cddivida and
            ' cdsubdivida are all 0, seqsistema holds the DAM number, parcela is 1, and both valor
            ' and valor_pago are the amount paid.
            RetornoExtorno = GravarEstorno(data_exclusao, "DAM", 0, 0, dam, 0, 0, 1, 0, 0, valor_pago, valor_pago, pagamento)
            ' With no header (0 or -99) nothing is cleared.
            If RetornoExtorno <= 0 Then
                CadSis.conn.Close()
                Return "Erro"
            End If
            Dim DrTemp5 As New DataSet
            Dim command As New SqlCommand("", CadSis.conn)
            Dim DaTemp5 As New SqlDataAdapter("Select * from tb_dam_detalhes where id=@id", CadSis.conn)
            DaTemp5.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = dam
            DaTemp5.Fill(DrTemp5)
            With DrTemp5.Tables(0)
                ' Each detail row supplies the full key of one debt that the DAM paid, and the
                ' same snapshot-then-clear sequence used in GravarExtornoBaixa is applied to that
                ' key.
                For Each RegTemp5 As DataRow In .Rows

                    ' Details are written only when the header insert returned a positive id.
                    If RetornoExtorno > 0 Then
                        RetornoExtornoDet = GravarEstornoDetalhes(RetornoExtorno, data_exclusao.Date, RegTemp5.Item("sistema").ToString, RegTemp5.Item("seqsistema").ToString, RegTemp5.Item("ano").ToString, RegTemp5.Item("mes").ToString, RegTemp5.Item("parcela").ToString, RegTemp5.Item("cddivida").ToString, RegTemp5.Item("cdsubdivida").ToString)

                    End If
                    ' A failed detail snapshot shows a warning and stops the reversal before the
                    ' payment data for that row is cleared.
                    If RetornoExtornoDet <> "" Then
                        MsgBox("Erro na Gravação - Detalhes Estorno - Contate o Suporte Técnico!")
                        CadSis.conn.Close()
                        Return "Erro"
                    End If
                    Dim command2 As New SqlCommand("", CadSis.conn)
                    command2.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                    command2.Parameters.Add("@contribuinte", SqlDbType.Int).Value = RegTemp5.Item("contribuinte").ToString
                    command2.Parameters.Add("@sistema", SqlDbType.Int).Value = RegTemp5.Item("sistema").ToString
                    command2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = RegTemp5.Item("seqsistema").ToString
                    command2.Parameters.Add("@ano", SqlDbType.Int).Value = RegTemp5.Item("ano").ToString
                    command2.Parameters.Add("@mes", SqlDbType.Int).Value = RegTemp5.Item("mes").ToString
                    command2.Parameters.Add("@parcela", SqlDbType.Int).Value = RegTemp5.Item("parcela").ToString
                    command2.Parameters.Add("@cddivida", SqlDbType.Int).Value = RegTemp5.Item("cddivida").ToString
                    command2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = RegTemp5.Item("cdsubdivida").ToString
                    command2.Connection = CadSis.conn
                    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                    command2.ExecuteNonQuery()
                    ' The connection is closed after each update, so the next command reopens it.
                    CadSis.conn.Close()

                    Dim command3 As New SqlCommand("", CadSis.conn)
                    ' As in debt reversal, cancelled installment rows are left untouched.
                    command3.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
                    command3.Parameters.Add("@sistema", SqlDbType.Int).Value = RegTemp5.Item("sistema").ToString
                    command3.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = RegTemp5.Item("seqsistema").ToString
                    command3.Parameters.Add("@ano", SqlDbType.Int).Value = RegTemp5.Item("ano").ToString
                    command3.Parameters.Add("@mes", SqlDbType.Int).Value = RegTemp5.Item("mes").ToString
                    command3.Parameters.Add("@parcela", SqlDbType.Int).Value = RegTemp5.Item("parcela").ToString
                    command3.Parameters.Add("@cddivida", SqlDbType.Int).Value = RegTemp5.Item("cddivida").ToString
                    command3.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = RegTemp5.Item("cdsubdivida").ToString
                    command3.Connection = CadSis.conn
                    If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                    command3.ExecuteNonQuery()
                    CadSis.conn.Close()
                Next

            End With
            ' The entry is marked as excluded only after all detail rows have been processed. It
            ' records the reversal date, the current timestamp and the current user, and the DAM
            ' search in ConsultaDivida then no longer lists it.
            command.CommandText = "update tb_dam_baixa set data_exclusao=@data_exclusao,log_data_exclusao=@log_data_exclusao,usuario_exclusao=@usuario_exclusao where id = @id"
            command.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            command.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            command.Parameters.Add("@log_data_exclusao", SqlDbType.DateTime).Value = Now
            command.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = CadSis.WkCodUsuario
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            command.ExecuteNonQuery()
            Return ""
        Catch ex As Exception
            ' Rows already cleared inside the loop stay cleared, because no transaction wraps
            ' these commands.
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Clears only the pagamento column, leaving the amounts in place, for installments whose
    ''' parcela is greater than the one given and that share the same sistema, seqsistema, ano,
    ''' cddivida and cdsubdivida. The mes argument is not part of either WHERE clause, so every
    ''' month is affected. For example, with parcela 0, installments 1, 2 and 3 of that debt lose
    ''' their payment date in both tables.
    ''' </summary>
    Function GravaPagamentoParcelas(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim command As New SqlCommand("", CadSis.conn)
            ' The installment table is updated first and the main financial table second. Each
            ' update opens and closes the connection on its own.
            command.CommandText = "update tb_cadastro_financeiro_seq set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            command.ExecuteNonQuery()
            CadSis.conn.Close()
            command = Nothing
            Dim command2 As New SqlCommand("", CadSis.conn)
            command2.CommandText = "update tb_cadastro_financeiro set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            command2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            command2.ExecuteNonQuery()
            CadSis.conn.Close()
            command = Nothing
            Return ""
        Catch ex As Exception
            ' It returns "Erro" on an exception. An update that matches no rows still returns "".
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one reversal header into tb_estorno_receitas and returns its identity value. It
    ''' returns 0 when the insert affects no rows or throws, and -99 when the identity cannot be
    ''' read, so callers test for a value greater than 0.
    ''' </summary>
    Function GravarEstorno(ByVal data_estorno As Date, ByVal tipo As String, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valor_pago As Decimal, ByVal dt_pagamento As Date)
        Dim command As New SqlCommand("", CadSis.conn)
        Dim retorno As Integer = 0
        Try
            command.CommandText = "INSERT INTO tb_estorno_receitas(cod_movimento,data_estorno,usuario,data,tipo,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,dt_pagamento) " & _
                                    "values (@cod_movimento,@data_estorno,@usuario,@data,@tipo,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@dt_pagamento)"

            ' Each header is stamped with the current movement code CadSis.WkCodigoMovimento, the
            ' logged-in user and the exact time of the insert, while data_estorno holds the
            ' reversal date passed in by the caller.
            command.Parameters.Add("@cod_movimento", SqlDbType.Int).Value = CadSis.WkCodigoMovimento
            command.Parameters.Add("@data_estorno", SqlDbType.Date).Value = data_estorno
            command.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            command.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            ' Callers pass "Baixa" or "DAM", both of which fit the 10-character size.
            command.Parameters.Add("@tipo", SqlDbType.VarChar, 10).Value = tipo
            command.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            command.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            command.Parameters.Add("@dt_pagamento", SqlDbType.Date).Value = dt_pagamento
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            retorno = command.ExecuteNonQuery()
            ' fIdentity has to run while the same connection is still open, because @@IDENTITY
            ' belongs to the session. It returns the last identity created in that session,
            ' including one created by a trigger.
            If retorno > 0 Then retorno = fIdentity()
            CadSis.conn.Close()
            Return retorno
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Function fIdentity() As Integer
        Try
            Dim titem As New DataSet
            Dim da3 As New SqlClient.SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            da3.Fill(titem)
            Return Integer.Parse(titem.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Copies, with INSERT ... SELECT, every tb_cadastro_financeiro_seq row that matches the key
    ''' into tb_estorno_receitas_seq. Each copied row is tagged with the header id and the reversal
    ''' date. It returns "" even when no rows match, and "Erro" on an exception.
    ''' </summary>
    Function GravarEstornoDetalhes(ByVal id_estorno As Integer, ByVal data_estorno As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim command As New SqlCommand("", CadSis.conn)
        Try
            ' The header id is placed into the SQL text as an integer literal, while the other
            ' values are passed as parameters. Unlike the clearing updates, this copy also
            ' includes cancelled installment rows.
            command.CommandText = "INSERT INTO tb_estorno_receitas_seq(id_estorno,data_estorno,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,pagamento,valor,valor_pago,valor_desconto,valor_correcao,valor_multa,valor_juros,valor_outros,correcao_parcelamento,multa_parcelamento,juros_parcelamento,data_cancelamento,codigo_isencao_cancelamento,valor_acrescimo,cod_divida,tp_par,desconto_parcelamento)" & _
                                  "select " & id_estorno & ",@data_estorno, sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,pagamento,valor,valor_pago,valor_desconto,valor_correcao,valor_multa,valor_juros,valor_outros,correcao_parcelamento,multa_parcelamento,juros_parcelamento,data_cancelamento,codigo_isencao_cancelamento,valor_acrescimo,cod_divida,tp_par,desconto_parcelamento from tb_cadastro_financeiro_seq where " & _
                                  "sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

            command.Parameters.Add("@data_estorno", SqlDbType.Date).Value = data_estorno
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            command.ExecuteNonQuery()
            CadSis.conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
