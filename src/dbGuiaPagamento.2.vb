' Loads the lookup lists, searches open debts for the payment-slip form, adds late charges to each
' debt, totals the ticked rows and writes them to a staging table. Every method reads or writes
' controls on the default instance of FrmGuiaPagamento. ConsultaDivida fills GridItens with one
' 17-cell row per unpaid debt and then calls SomarValorGrid. MarcarTodos and SomarValorGrid keep
' the total boxes in step with the "seleciona" check cells. GerarGuias reads back the ticked rows
' by column name and inserts them. All database work uses the shared connection conn, and the
' commands open and close it themselves.
Imports System.Data.SqlClient

''' <summary>
''' Holds no state of its own apart from objGeral, so each call works only on the form's controls
''' and on the database.
''' </summary>
Public Class dbGuiaPagamento

    ''' <summary>
    ''' Provides CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida calls for each
    ''' overdue debt.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Returns the search fields and the five total boxes to their start state, and empties the
    ''' debt grid, so old totals never sit beside an empty list.
    ''' </summary>
    Public Sub Limpar()
        With FrmGuiaPagamento
            .TxtVencimento.Value = Now
            .TxtContribuinte.Text = ""
            .CmbContribuinte.SelectedValue = -1
            .CmbSistema.SelectedValue = -1
            .TxtCadastro.Text = ""
            .TxtAno.Text = ""
            .TxtMes.Text = ""
            .TxtParcela.Text = ""
            .TxtCodDivida.Text = ""
            .TxtCodSubDivida.Text = ""
            ' The totals are reset to the literal text "0,00" in comma-decimal form, which is the
            ' same form SomarValorGrid writes through FormatNumber on a comma-decimal culture.
            .TxtValor.Text = "0,00"
            .TxtCorrecao.Text = "0,00"
            .TxtMulta.Text = "0,00"
            .TxtJuros.Text = "0,00"
            .TxtValorCorrigido.Text = "0,00"
            .GridItens.Rows.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Returns the taxpayer code linked to a register, or 0 when no row matches. The return type is
    ''' not declared, so callers receive an Object.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim dsCadastro As New DataSet
        Dim drCadastro As DataRow
        Dim daCadastro As SqlDataAdapter
        Dim coluna As String = ""

        ' IPTU registers are stored one row per exercise year, so system 2 is looked up in
        ' tb_cadastro_iptu for the current WkExercicio. Every other system is looked up through
        ' its rows in tb_cadastro_financeiro.
        If sistema = 2 Then 'iptu
            daCadastro = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            daCadastro.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            daCadastro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            daCadastro = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            daCadastro.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daCadastro.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If
        daCadastro.Fill(dsCadastro)
        ' Only the first returned row is read. The query has no ORDER BY, so if a register has
        ' many financial rows, any one of them can supply the code, for example 2 rows for
        ' cadastro 150 both name the same taxpayer. The text value is converted implicitly to
        ' Integer.
        If dsCadastro.Tables(0).Rows.Count > 0 Then
            drCadastro = dsCadastro.Tables(0).Rows(0)
            contribuinte = drCadastro.Item("contribuinte").ToString
        End If
        Return contribuinte
    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to taxpayers that have no dt_exclusao, sorted by name, with codigo as
    ''' the value. Any error is swallowed, and the combo then keeps its earlier source.
    ''' </summary>
    Public Sub AlimentaContribuinte()

        Try
            Dim dataadapter As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dataset As New DataSet()
            dataadapter.Fill(dataset)
            FrmGuiaPagamento.CmbContribuinte.DataSource = dataset.Tables(0).DefaultView
            FrmGuiaPagamento.CmbContribuinte.DisplayMember = "nome"
            FrmGuiaPagamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Binds CmbSistema with codigo as the value and "codigo - descricao" as the shown text, so
    ''' system 2 with description IPTU appears as "2 - IPTU".
    ''' </summary>
    Public Sub AlimentaSistema()

        Try
            ' In SQL Server a CAST to varchar(max) keeps the whole description in the combo.
            Dim dataadapter As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dataset As New DataSet()
            dataadapter.Fill(dataset)
            FrmGuiaPagamento.CmbSistema.DataSource = dataset.Tables(0).DefaultView
            FrmGuiaPagamento.CmbSistema.DisplayMember = "coluna12"
            FrmGuiaPagamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks that a taxpayer code exists. It returns "Erro" when the count is 0 and an empty
    ''' string otherwise, so callers compare the result with "Erro" and not with a Boolean.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        ' ExecuteScalar needs an open connection, unlike Fill, which opens one itself. So the
        ' connection is opened here only when it is closed.
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim registro As Integer = cmd.ExecuteScalar()
        ' The shared connection is closed even when it was already open before the call.
        conn.Close()
        If registro = 0 Then 'contribuinte não encontrado
            Return "Erro"
        End If
        Return ""
    End Function

    'conrib, sistema e cadastro
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        ' Builds the debt grid from filter text boxes. An empty string turns a filter off, so
        ' calling it with every filter empty lists every open debt. Pagamento is the payment date
        ' used for the late charges, and the three flags turn correction, fine and interest on or
        ' off.
        Dim i As Integer = 0
        Dim dias As Integer = 0
        Dim correcao As Decimal = 0
        Dim valor_corrigido As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim Vencimento As Date
        Dim valor As Decimal = 0
        Dim valor_cancelado As Decimal = 0
        Dim dataInscricao As String = ""
        Dim buscaVencimento As New DataSet
        Dim nossonumero As Double = 0

        ' The fixed conditions keep only unpaid debts (pagamento is null) with an installment
        ' number of 0 or more. Each active filter is ANDed onto them.
        Dim commandstring As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida,valor_cancelado,nossonumero,numero_certidao from tb_cadastro_financeiro where pagamento is null and parcela >= 0"
        ' Each filter is added to the SQL only when its text is not empty. The parameter block
        ' below uses the same conditions. The two must stay paired, because a placeholder with no
        ' matching parameter makes Fill fail, and the Catch then shows that failure in a message.
        If contribuinte <> "" Then
            commandstring = commandstring & " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            commandstring = commandstring & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            commandstring = commandstring & " and seqsistema = @cadastro"
        End If
        If ano <> "" Then
            commandstring = commandstring & " and ano = @ano"
        End If
        If mes <> "" Then
            commandstring = commandstring & " and mes = @mes"
        End If
        If parcela <> "" Then
            commandstring = commandstring & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            commandstring = commandstring & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            commandstring = commandstring & " and cdsubdivida = @codsubdivida"
        End If
        Try

            Dim dataadapter As New SqlDataAdapter(commandstring, conn)

            If contribuinte <> "" Then
                ' The filters arrive as text, and the parameter types convert them when the
                ' command runs. A non-numeric value such as "12a" therefore fails inside Fill and
                ' reaches the Catch.
                dataadapter.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            If sistema <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                dataadapter.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            ' Fill opens the closed shared connection and closes it again when it finishes.
            dataadapter.Fill(buscaVencimento)

            With FrmGuiaPagamento
                ' The row counter i starts at 0 right after this Clear. So i always matches the
                ' index of the row just added, which the highlight step below depends on.
                .GridItens.Rows.Clear()
                Dim drVencimento As DataRow
                For Each drVencimento In buscaVencimento.Tables(0).Rows
                    Dim row As New DataGridViewRow

                    'pego o valor da coluna valor_cancelado se não for nulo
                    If Not IsDBNull(drVencimento("valor_cancelado")) Then
                        ' A cancelled part is taken off the base amount before any charge is
                        ' worked out, so no charge falls on a cancelled amount.
                        valor_cancelado = drVencimento("valor_cancelado").ToString
                    Else
                        valor_cancelado = 0
                    End If

                    'pego o valor da coluna data_inscricao_divida se não for nulo
                    If Not IsDBNull(drVencimento("data_inscricao_divida")) Then
                        dataInscricao = drVencimento("data_inscricao_divida").ToString
                    Else
                        dataInscricao = ""
                    End If

                    'pego o valor da coluna nossonumero se não for nulo
                    If Not IsDBNull(drVencimento("nossonumero")) Then
                        nossonumero = drVencimento("nossonumero").ToString
                    Else
                        nossonumero = 0
                        ' A debt with no nossonumero still goes into the grid, but a message box
                        ' appears for each such row.
                        MsgBox("Erro nosso numero, entre em contato com suporte técnico informando o codigo: 9987")
                    End If

                    valor = drVencimento("valor").ToString
                    'se o valor cancelado for diferente de vazio subtrai do valor para nn calcular sobre isso
                    valor = valor - valor_cancelado
                    ' The due date arrives as text and is converted implicitly to Date, so it
                    ' depends on the current culture's date format.
                    Vencimento = drVencimento("vencimento").ToString

                    ' The comparison is strict. A debt paid on its own due date gets no
                    ' correction, fine or interest, and goes to the else branch.
                    If Pagamento > Vencimento Then 'só calcula se estiver vencido
                        If chcorrecao = True Then
                            ' When correction is on, it is added before the fine and interest, so
                            ' both of those are worked out on the corrected amount.
                            correcao = objGeral.CalculaCorrecao(Vencimento, Pagamento, valor)
                            valor_corrigido = valor + correcao
                        Else
                            valor_corrigido = valor
                        End If

                        ' Calendar days late. For example, due on day 10 and paid on day 13 gives
                        ' dias = 3.
                        dias = DateDiff(DateInterval.Day, Vencimento, Pagamento)
                        'até o segundo dia de atraso
                        If dias <= 2 Then
                            'verifica se cai no sabado ou no domingo se cair ele zera os dias em atraso
                            Dim diaSemana As Integer = Weekday(Vencimento)
                            ' Weekday uses Sunday as day 1, so 1 and 7 are Sunday and Saturday. A
                            ' debt due on a Saturday and paid on Monday (dias = 2) therefore gets
                            ' dias = 0 before the fine and interest are worked out.
                            If diaSemana = 1 Or diaSemana = 7 Then
                                dias = 0
                            End If
                        End If
                        ' CalculaMulta receives both the corrected amount and the original valor,
                        ' along with the inscription date, for the helper to use.
                        If chmulta = True Then
                            multa = objGeral.CalculaMulta(Vencimento, Pagamento, valor_corrigido, dias, dataInscricao, 0, valor)
                        Else
                            multa = 0
                        End If
                        'soma o valor da multa ao valor corrigido
                        valor_corrigido = valor_corrigido + multa

                        If chjuros = True Then
                            ' The first character of WkAcumulaMulta decides the interest base.
                            ' With "1", the fine is left out: for valor 100, correcao 5 and multa
                            ' 2, interest is worked out on 105. With any other value, it is worked
                            ' out on 107.
                            If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                juros = objGeral.CalculaJuros(Vencimento, Pagamento, valor_corrigido - multa, dias, dataInscricao, 0)
                            Else
                                juros = objGeral.CalculaJuros(Vencimento, Pagamento, valor_corrigido, dias, dataInscricao, 0)
                            End If
                        Else
                            juros = 0
                        End If
                        ' The final figure is the base plus correction, fine and interest, each of
                        ' which is 0 when its flag is off.
                        valor_corrigido = valor_corrigido + juros
                    Else
                        ' Debts that are not yet overdue show only their base amount, and all
                        ' charges are 0.
                        dias = 0
                        correcao = 0
                        multa = 0
                        juros = 0
                        valor_corrigido = valor
                    End If

                    ' Cells are added by position, in this order: seleciona, sistema, cadastro,
                    ' ano, mes, parcela, cddivida, cdsubdivida, valor, correcao, multa, juros,
                    ' corrigido, vencimento, inscricao, nossonumero, contribuinte. The grid's
                    ' columns must be in the same order, because SomarValorGrid and GerarGuias
                    ' read the cells by those column names. Every new row starts ticked.
                    Dim select_check As New DataGridViewCheckBoxCell
                    select_check.Value = True
                    row.Cells.Add(select_check)

                    Dim colSistema As New DataGridViewTextBoxCell
                    colSistema.Value = drVencimento("sistema").ToString
                    row.Cells.Add(colSistema)

                    Dim colCadastro As New DataGridViewTextBoxCell
                    colCadastro.Value = drVencimento("seqsistema").ToString
                    row.Cells.Add(colCadastro)

                    Dim colAno As New DataGridViewTextBoxCell
                    colAno.Value = drVencimento("ano").ToString
                    row.Cells.Add(colAno)

                    Dim colMes As New DataGridViewTextBoxCell
                    colMes.Value = drVencimento("mes").ToString
                    row.Cells.Add(colMes)

                    Dim colParcela As New DataGridViewTextBoxCell
                    colParcela.Value = drVencimento("parcela").ToString
                    row.Cells.Add(colParcela)

                    Dim colCddivida As New DataGridViewTextBoxCell
                    colCddivida.Value = drVencimento("cddivida").ToString
                    row.Cells.Add(colCddivida)

                    Dim colCdsubdivida As New DataGridViewTextBoxCell
                    colCdsubdivida.Value = drVencimento("cdsubdivida").ToString
                    row.Cells.Add(colCdsubdivida)

                    ' The amount cells hold Decimal values, not text, so SomarValorGrid can add
                    ' them directly.
                    Dim colValor As New DataGridViewTextBoxCell
                    colValor.Value = valor
                    row.Cells.Add(colValor)

                    Dim colCorrecao As New DataGridViewTextBoxCell
                    colCorrecao.Value = correcao
                    row.Cells.Add(colCorrecao)

                    Dim colMulta As New DataGridViewTextBoxCell
                    colMulta.Value = multa
                    row.Cells.Add(colMulta)

                    Dim colJuros As New DataGridViewTextBoxCell
                    colJuros.Value = juros
                    row.Cells.Add(colJuros)

                    Dim colCorrigido As New DataGridViewTextBoxCell
                    colCorrigido.Value = valor_corrigido
                    row.Cells.Add(colCorrigido)

                    Dim colVencimento As New DataGridViewTextBoxCell
                    colVencimento.Value = drVencimento("vencimento").ToString
                    row.Cells.Add(colVencimento)

                    Dim colinscricao As New DataGridViewTextBoxCell
                    colinscricao.Value = drVencimento("data_inscricao_divida").ToString
                    row.Cells.Add(colinscricao)

                    Dim colnossonumero As New DataGridViewTextBoxCell
                    colnossonumero.Value = drVencimento("nossonumero").ToString
                    row.Cells.Add(colnossonumero)

                    Dim colContribuinte As New DataGridViewTextBoxCell
                    colContribuinte.Value = drVencimento("contribuinte").ToString
                    row.Cells.Add(colContribuinte)

                    .GridItens.Rows.Add(row)
                    ' Lets the form repaint and respond while a long list is being loaded.
                    My.Application.DoEvents()

                    'destacar em dourado se tiver certidao emitida
                    If contribuinte <> "" Then
                        ' A row is shaded gold only when it has a numero_certidao and a taxpayer
                        ' filter was given. With no taxpayer filter, no row is shaded.
                        If Not IsDBNull(drVencimento("numero_certidao")) Then
                            ' Uses the counter i to find the row just added.
                            .GridItens.Rows(i).DefaultCellStyle.BackColor = Color.Gold
                        End If
                    End If

                    i = i + 1
                    row = Nothing
                Next
            End With
            ' Refreshes the totals at once, because every new row is ticked.
            SomarValorGrid()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks or unticks every grid row and then recomputes the totals, which become 0,00 when
    ''' everything is unticked.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each r As DataGridViewRow In FrmGuiaPagamento.GridItens.Rows
            If opcao = True Then
                r.Cells("seleciona").Value = True
            Else
                r.Cells("seleciona").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub
    ''' <summary>
    ''' Adds up the five amount columns of the ticked rows only, and writes each total to its box
    ''' with two decimals. For example, ticked rows worth 10.5 and 4.25 give "14,75" in TxtValor.
    ''' </summary>
    Public Sub SomarValorGrid()
        'Somar valores do grid com os itens marcados
        Dim valor As Decimal = 0
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim corrigido As Decimal = 0
        For Each r As DataGridViewRow In FrmGuiaPagamento.GridItens.Rows
            ' The comparison converts the cell value implicitly, so a cell holding True counts and
            ' one holding False does not.
            If r.Cells("seleciona").Value = True Then
                valor = valor + r.Cells("valor").Value
                correcao = correcao + r.Cells("correcao").Value
                multa = multa + r.Cells("multa").Value
                juros = juros + r.Cells("juros").Value
                corrigido = corrigido + r.Cells("corrigido").Value
            End If
        Next
        FrmGuiaPagamento.TxtValor.Text = FormatNumber(valor, 2)
        FrmGuiaPagamento.TxtCorrecao.Text = FormatNumber(correcao, 2)
        FrmGuiaPagamento.TxtMulta.Text = FormatNumber(multa, 2)
        FrmGuiaPagamento.TxtJuros.Text = FormatNumber(juros, 2)
        FrmGuiaPagamento.TxtValorCorrigido.Text = FormatNumber(corrigido, 2)
    End Sub


    ''' <summary>
    ''' Removes every staged slip row of one user, for every batch id written under that user code.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd As New SqlCommand("", conn)
        ' Rows are matched on the usuario column, which GerarGuias fills from WkCodUsuario, not on
        ' the batch id.
        cmd.CommandText = "delete from tb_tmp_guias_pagto WHERE usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' This stages the selected grid rows in tb_tmp_guias_pagto. It returns the batch id, or "Erro"
    ''' if any step fails. The id is taken from a new Guid's hash, and every row of one call
    ''' shares it. Each insert runs as its own command, so rows written before a failure stay in the
    ''' table.
    ''' </summary>
    Public Function GerarGuias(ByVal contribuinte As String)
        ' These locals hold one ticked row at a time. dataInscricao is reset for each row, so one
        ' row's address is never carried into the next.
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim vencimento As Date
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim valor_sugerido As Decimal = 0
        Dim dataInscricao As String = ""
        Dim nossonumero As Double = 0

        Dim iduser As Integer = 0
        ' Clearing the sign bit keeps the batch id between 0 and Integer.MaxValue. For example, a
        ' hash of -5 becomes 2147483643.
        iduser = Guid.NewGuid().GetHashCode() And Integer.MaxValue
        Try
            For Each r As DataGridViewRow In FrmGuiaPagamento.GridItens.Rows
                ' Unticked rows are skipped, so the batch holds only the rows the user left
                ' ticked.
                If r.Cells("seleciona").Value = True Then
                    dataInscricao = ""
                    ' The contribuinte argument is overwritten by each row's own taxpayer, so the
                    ' value passed in is not what gets inserted.
                    contribuinte = r.Cells("contribuinte").Value
                    sistema = r.Cells("sistema").Value
                    cadastro = r.Cells("cadastro").Value
                    ano = r.Cells("ano").Value
                    mes = r.Cells("mes").Value
                    parcela = r.Cells("parcela").Value
                    cddivida = r.Cells("cddivida").Value
                    cdsubdivida = r.Cells("cdsubdivida").Value
                    valor = r.Cells("valor").Value
                    vencimento = r.Cells("vencimento").Value
                    correcao = r.Cells("correcao").Value
                    multa = r.Cells("multa").Value
                    juros = r.Cells("juros").Value
                    valor_sugerido = r.Cells("corrigido").Value
                    nossonumero = r.Cells("nossonumero").Value

                    'contribuinte é chave estrangeira, precisa estar cadastrado em tb_contribuinte
                    If sistema = 2 Then
                        '2 = iptu
                        Dim dsIptu As New DataSet
                        Dim drIptu As DataRow
                        ' For IPTU, the address is built from the current exercise's register
                        ' joined to its street name, for example "12-Street, N.º 40   Bairro: ...
                        ' Quadra: ...  Lote: ...". If nothing matches, the address stays empty.
                        Dim daIptu As New SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                        daIptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                        daIptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        daIptu.Fill(dsIptu)
                        If dsIptu.Tables(0).Rows.Count > 0 Then
                            drIptu = dsIptu.Tables(0).Rows(0)
                            dataInscricao = drIptu("codigo_logradouro").ToString & "-" & drIptu("nome").ToString & ", N.º " & drIptu("numero").ToString & "   Bairro: " & drIptu("bairro").ToString & "  Quadra: " & drIptu("quadra").ToString & "  Lote: " & drIptu("lote_inscricao").ToString
                        End If
                        dsIptu = Nothing
                        drIptu = Nothing
                        daIptu = Nothing
                    End If
                    ' Systems 3 and 4 take the street, number and district from
                    ' tb_cadastro_fiscal. Unlike IPTU, this query has no exercise filter.
                    If sistema = 3 Or sistema = 4 Then
                        Dim dsFiscal As New DataSet
                        Dim drFiscal As DataRow
                        Dim daFiscal As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                        daFiscal.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        daFiscal.Fill(dsFiscal)
                        If dsFiscal.Tables(0).Rows.Count > 0 Then
                            drFiscal = dsFiscal.Tables(0).Rows(0)
                            dataInscricao = drFiscal("logradouro").ToString & "-" & drFiscal("nome").ToString & ", N.º " & drFiscal("numero").ToString & "   Bairro: " & drFiscal("bairro").ToString
                        End If
                        dsFiscal = Nothing
                        drFiscal = Nothing
                        daFiscal = Nothing
                    End If
                    ' System 5 uses the property name and its location instead of a street
                    ' address. Systems with no branch here are stored with an empty address.
                    If sistema = 5 Then
                        Dim dsEstrada As New DataSet
                        Dim drEstrada As DataRow
                        Dim daEstrada As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                        daEstrada.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        daEstrada.Fill(dsEstrada)
                        If dsEstrada.Tables(0).Rows.Count > 0 Then
                            drEstrada = dsEstrada.Tables(0).Rows(0)
                            dataInscricao = drEstrada("nome_propriedade").ToString & "-" & drEstrada("localizacao").ToString
                        End If
                        dsEstrada = Nothing
                        drEstrada = Nothing
                        daEstrada = Nothing
                    End If

                    ' The text built above goes into endereco_localizacao, which is limited to 255
                    ' characters.
                    Dim cmd As New SqlCommand("", conn)
                    cmd.CommandText = "INSERT INTO tb_tmp_guias_pagto(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,endereco_localizacao,usuario,nossonumero) " &
                                      "VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@endereco_localizacao,@usuario,@nossonumero)"
                    cmd.Parameters.Add("@id", SqlDbType.Int).Value = iduser
                    cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                    cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                    cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                    cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = juros
                    cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = multa
                    cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = correcao

                    cmd.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valor_sugerido
                    cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = dataInscricao
                    ' The batch id identifies this call, while usuario records the logged-in user,
                    ' and DeletaDados clears rows by that user code.
                    cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
                    ' Each insert opens and closes the shared connection on its own, and no
                    ' transaction groups them.
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cmd.ExecuteNonQuery()
                    conn.Close()
                    cmd = Nothing
                End If
            Next
            ' Returns the Integer batch id on success, so the caller gets an Object that is either
            ' this number or the text "Erro".
            Return iduser
        Catch ex As Exception
            ' Any failure, including a cell that cannot be converted to its variable's type, ends
            ' the loop with "Erro". Rows already inserted keep this batch id.
            Return "Erro"
        End Try
    End Function

End Class
