Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Common
Imports MySql.Data
Imports MySql.Data.MySqlClient


''' <summary>
''' Drives the FrmGuiaPagamento form directly: ConsultaDivida fills GridItens with open debts and
''' their charges, MarcarTodos and SomarValorGrid keep the total boxes in step with the ticked rows,
''' and GerarGuias writes the ticked rows into tb_tmp_guias_pagto under one batch id. All queries
''' share the connection conn; the command-based methods open it only when it is closed and always
''' close it afterwards.
''' </summary>
Public Class dbGuiaPagamento
    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida calls for each
    ''' overdue row.
    ''' </summary>
    Protected objGeral As New dbGeral

#Region "Selecao de Dados"

    ''' <summary>
    ''' Resets the filters to empty, the payment date to the current date and time, and the five
    ''' total boxes to the text "0,00" with a comma decimal, then empties the grid.
    ''' </summary>
    Sub Limpar()
        FrmGuiaPagamento.TxtVencimento.Value = Now
        FrmGuiaPagamento.TxtContribuinte.Text = ""
        FrmGuiaPagamento.CmbContribuinte.SelectedValue = -1
        FrmGuiaPagamento.CmbSistema.SelectedValue = -1
        FrmGuiaPagamento.TxtCadastro.Text = ""
        FrmGuiaPagamento.TxtAno.Text = ""
        FrmGuiaPagamento.TxtMes.Text = ""
        FrmGuiaPagamento.TxtParcela.Text = ""
        FrmGuiaPagamento.TxtCodDivida.Text = ""
        FrmGuiaPagamento.TxtCodSubDivida.Text = ""
        FrmGuiaPagamento.TxtValor.Text = "0,00"
        FrmGuiaPagamento.TxtCorrecao.Text = "0,00"
        FrmGuiaPagamento.TxtMulta.Text = "0,00"
        FrmGuiaPagamento.TxtJuros.Text = "0,00"
        FrmGuiaPagamento.TxtValorCorrigido.Text = "0,00"
        FrmGuiaPagamento.GridItens.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Returns the contributor code that owns a registration. Sistema 2 is looked up in
    ''' tb_cadastro_iptu for the current exercise WkExercicio; every other sistema is looked up in
    ''' tb_cadastro_financeiro. When there is no match it returns 0, and when there are several
    ''' matches it uses the first row.
    ''' </summary>
    Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim ds = New DataSet()
        Dim linha As DataRow
        Dim da As SqlClient.SqlDataAdapter
        Dim T As String = ""

        If sistema = 2 Then
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        ' Fill opens conn if it is closed and restores the earlier state afterwards, so this
        ' method needs no explicit Open or Close.
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            linha = ds.Tables(0)(0)
            ' The column text is converted back to Integer implicitly, so a value that is not
            ' numeric throws here; there is no Try block to catch it.
            contribuinte = linha("contribuinte").ToString
        End If
        Return contribuinte
    End Function

    ''' <summary>
    ''' Binds the contributor combo to contributors that have no dt_exclusao, sorted by name,
    ''' showing nome and returning codigo. If an error occurs its message is shown and the combo
    ''' stays unbound.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds = New DataSet()
            da.Fill(ds)
            FrmGuiaPagamento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmGuiaPagamento.CmbContribuinte.DisplayMember = "nome"
            FrmGuiaPagamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Binds the system combo to entries shown as "codigo - descricao". On SQL Server, CAST to
    ''' varchar(max) keeps the whole description. Errors are swallowed.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds = New DataSet()
            da.Fill(ds)
            FrmGuiaPagamento.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmGuiaPagamento.CmbSistema.DisplayMember = "coluna12"
            FrmGuiaPagamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no contributor has this code and an empty string when at least one does,
    ''' so callers test the returned text, not a Boolean.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cm As New SqlCommand("", conn)
        Dim total As Integer
        cm.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cm.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        total = cm.ExecuteScalar
        ' The connection is closed even if it was already open before the call.
        conn.Close()
        If total = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Loads every unpaid debt with a parcela of 0 or more that matches the filled filters. An
    ''' empty filter string adds no condition. For each row it works out correction, fine and
    ''' interest up to Pagamento, according to the three check flags, fills GridItens and then
    ''' refreshes the totals.
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, _
                              codsubdivida As String, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean)
        Dim t As Integer = 0
        Dim diasatraso As Integer = 0
        Dim valorcorrecao As Decimal = 0.0
        Dim valormulta As Decimal = 0.0
        Dim valorjuros As Decimal = 0.0
        Dim valortotal As Decimal = 0.0
        Dim Vencimento As Date
        Dim valor As Decimal = 0.0
        Dim cbcheck_cell As DataGridViewCheckBoxCell
        Dim celula1, celula2, celula3, celula4, celula5, celula6, celula7, celula8, celula9, gridValor, gridVencimento, gridInscricao, gridCorrecao, gridMulta, gridJuros, gridValorTotal As DataGridViewCell
        Dim ds = New DataSet()
        Dim qry As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida,valor_cancelado,nossonumero,numero_certidao from tb_cadastro_financeiro" & _
        " where pagamento is null and parcela >= 0"
        ' Each clause is added under the same test as its parameter further down, so every
        ' placeholder in the text has a matching parameter.
        If contribuinte <> "" Then
            qry = qry + " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            qry = qry + " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            qry = qry + " and seqsistema = @cadastro"
        End If
        If ano <> "" Then
            qry = qry + " and ano = @ano"
        End If

        If mes <> "" Then
            qry = qry + " and mes = @mes"
        End If

        If parcela <> "" Then
            qry = qry + " and parcela = @parcela"
        End If

        If coddivida <> "" Then
            qry = qry + " and cddivida = @coddivida"
        End If

        If codsubdivida <> "" Then
            qry = qry + " and cdsubdivida = @codsubdivida"
        End If

        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter(qry, conn)
            ' The filters arrive as strings and are converted to the SQL type when the command
            ' runs. Non-numeric text throws, the outer Catch shows its message, and the grid keeps
            ' whatever it showed before.
            If contribuinte <> "" Then da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            If cadastro <> "" Then da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If ano <> "" Then da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If mes <> "" Then da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            If parcela <> "" Then da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            If coddivida <> "" Then da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            If codsubdivida <> "" Then da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida

            da.Fill(ds)
            ' The grid is cleared only after Fill succeeds. This also makes the counter t line up
            ' with grid row indexes in the loop.
            FrmGuiaPagamento.GridItens.Rows.Clear()
            Dim valorcancelado As Decimal
            Dim datainscricao As String = ""
            Dim nossonumero As Double = 0

            For Each row As DataRow In ds.Tables(0).Rows

                Dim r As New DataGridViewRow
                ' A null cancelled amount counts as 0, so the debt keeps its full value.
                If Not (IsDBNull(row("valor_cancelado"))) Then
                    valorcancelado = row("valor_cancelado").ToString
                Else
                    valorcancelado = 0
                End If
                If Not (IsDBNull(row("data_inscricao_divida"))) Then
                    datainscricao = row("data_inscricao_divida").ToString
                Else
                    datainscricao = ""
                End If
                ' A missing nossonumero shows one message for each such row. The row is still
                ' listed, and its grid cell is left blank.
                If Not (IsDBNull(row("nossonumero"))) Then
                    nossonumero = row("nossonumero").ToString
                Else
                    nossonumero = 0
                    MsgBox("Erro nosso numero, entre em contato com suporte técnico informando o codigo: 9987")
                End If

                valor = row("valor").ToString
                ' Charges are computed on the net amount. Example: valor 100,00 with
                ' valor_cancelado 30,00 gives a base of 70,00.
                valor = valor - valorcancelado
                Vencimento = row("vencimento").ToString

                ' Only a payment date later than the due date produces charges; otherwise the else
                ' branch sets all of them to zero.
                If Pagamento > Vencimento Then

                    If chcorrecao = True Then
                        ' Correction is applied to the net amount, and the running total becomes
                        ' the net amount plus the correction.
                        valorcorrecao = objGeral.CalculaCorrecao(Vencimento, Pagamento, valor)
                        valortotal = valor + valorcorrecao
                    Else
                        valortotal = valor
                    End If

                    ' Counts calendar-day boundaries between the due date and the payment date.
                    diasatraso = DateDiff(DateInterval.Day, Vencimento, Pagamento)

                    ' A delay of 2 days or less whose due date fell on Sunday (1) or Saturday (7)
                    ' is passed as zero days to the fine and interest calls. Example: due Saturday
                    ' and paid Monday is 2 days, so 0 is passed; due Friday and paid Monday is 3
                    ' days, so 3 is kept.
                    If Not diasatraso > 2 Then
                        Dim dw As Integer = Weekday(Vencimento, FirstDayOfWeek.Sunday)

                        If (dw = 1 Or dw = 7) Then
                            diasatraso = 0
                        End If
                    End If

                    If chmulta = True Then
                        ' The fine receives the corrected total and also the uncorrected net
                        ' amount.
                        valormulta = objGeral.CalculaMulta(Vencimento, Pagamento, valortotal, diasatraso, datainscricao, 0, valor)
                    Else
                        valormulta = 0
                    End If

                    valortotal = valortotal + valormulta

                    If chjuros = True Then
                        ' When the first character of WkAcumulaMulta is "1", interest is computed
                        ' on the total without the fine; otherwise the fine is included. Example:
                        ' net 100, correction 5 and fine 2 give a base of 105 in the first case
                        ' and 107 in the second.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            valorjuros = objGeral.CalculaJuros(Vencimento, Pagamento, valortotal - valormulta, diasatraso, datainscricao, 0)
                        Else
                            valorjuros = objGeral.CalculaJuros(Vencimento, Pagamento, valortotal, diasatraso, datainscricao, 0)
                        End If

                    Else
                        valorjuros = 0
                    End If

                    valortotal = valortotal + valorjuros
                Else
                    ' A debt that is not overdue shows its net amount as the total, with every
                    ' charge at zero.
                    diasatraso = 0
                    valorcorrecao = 0
                    valormulta = 0
                    valorjuros = 0
                    valortotal = valor
                End If

                ' Cells are added by position and later read by column name ("seleciona", "valor",
                ' "corrigido" and so on), so the order of these Add calls must match the column
                ' order of GridItens. Every row starts ticked.
                cbcheck_cell = New DataGridViewCheckBoxCell()
                cbcheck_cell.Value = True
                r.Cells.Add(cbcheck_cell)

                celula1 = New DataGridViewTextBoxCell()
                celula1.Value = row("sistema").ToString()
                r.Cells.Add(celula1)

                celula2 = New DataGridViewTextBoxCell()
                celula2.Value = row("seqsistema").ToString()
                r.Cells.Add(celula2)

                celula3 = New DataGridViewTextBoxCell()
                celula3.Value = row("ano").ToString()
                r.Cells.Add(celula3)

                celula4 = New DataGridViewTextBoxCell()
                celula4.Value = row("mes").ToString()
                r.Cells.Add(celula4)

                celula5 = New DataGridViewTextBoxCell()
                celula5.Value = row("parcela").ToString()
                r.Cells.Add(celula5)

                celula6 = New DataGridViewTextBoxCell()
                celula6.Value = row("cddivida").ToString()
                r.Cells.Add(celula6)

                celula7 = New DataGridViewTextBoxCell()
                celula7.Value = row("cdsubdivida").ToString()
                r.Cells.Add(celula7)

                gridValor = New DataGridViewTextBoxCell()
                ' The grid holds the net amount after the cancellation is subtracted, not the raw
                ' valor column.
                gridValor.Value = valor
                r.Cells.Add(gridValor)

                gridCorrecao = New DataGridViewTextBoxCell()
                gridCorrecao.Value = valorcorrecao
                r.Cells.Add(gridCorrecao)

                gridMulta = New DataGridViewTextBoxCell()
                gridMulta.Value = valormulta
                r.Cells.Add(gridMulta)

                gridJuros = New DataGridViewTextBoxCell()
                gridJuros.Value = valorjuros
                r.Cells.Add(gridJuros)

                gridValorTotal = New DataGridViewTextBoxCell()
                gridValorTotal.Value = valortotal
                r.Cells.Add(gridValorTotal)

                gridVencimento = New DataGridViewTextBoxCell()
                gridVencimento.Value = row("vencimento").ToString()
                r.Cells.Add(gridVencimento)

                gridInscricao = New DataGridViewTextBoxCell()
                ' A null inscription date shows as an empty cell.
                gridInscricao.Value = row("data_inscricao_divida").ToString()
                r.Cells.Add(gridInscricao)

                celula8 = New DataGridViewTextBoxCell()
                ' The raw column text is used here, not the local nossonumero that was set to 0
                ' above.
                celula8.Value = row("nossonumero").ToString()
                r.Cells.Add(celula8)

                celula9 = New DataGridViewTextBoxCell()
                celula9.Value = row("contribuinte").ToString()
                r.Cells.Add(celula9)

                FrmGuiaPagamento.GridItens.Rows.Add(r)
                ' Handles pending window messages so the grid repaints while a long result is
                ' loading.
                My.Application.DoEvents()

                ' Rows that have a numero_certidao are painted gold, but only when the search was
                ' filtered by contributor. t is the index of the row just added.
                If contribuinte <> "" Then
                    If Not (IsDBNull(row("numero_certidao"))) Then
                        FrmGuiaPagamento.GridItens.Rows(t).DefaultCellStyle.BackColor = Color.Gold
                    End If
                End If
                t = t + 1
                r = Nothing
            Next

            ' Because every row starts ticked, the totals first cover the whole result.
            SomarValorGrid()

        Catch ex As Exception
            MsgBox(ex.Message)
            SomarValorGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Ticks or unticks every grid row, then recalculates the totals.
    ''' </summary>
    Sub MarcarTodos(ByVal opcao As Boolean)

        For Each Linha As DataGridViewRow In FrmGuiaPagamento.GridItens.Rows
            If opcao = True Then
                Linha.Cells("seleciona").Value = True
            Else
                Linha.Cells("seleciona").Value = False
            End If

        Next
        SomarValorGrid()
    End Sub

    ''' <summary>
    ''' Adds the valor, correcao, multa, juros and corrigido cells of the ticked rows and writes
    ''' each sum to its text box, rounded to 2 decimals in the current culture's number format.
    ''' Unticked rows are ignored.
    ''' </summary>
    Sub SomarValorGrid()
        Dim valor As Decimal = 0.0
        Dim valorcorrecao As Decimal = 0.0
        Dim valormulta As Decimal = 0.0
        Dim valorjuros As Decimal = 0.0
        Dim valortotal As Decimal = 0.0

        For Each Linha As DataGridViewRow In FrmGuiaPagamento.GridItens.Rows
            ' The cell values are Object and are added to Decimal through late-bound conversion.
            ' ConsultaDivida stores Decimal values in them.
            If Linha.Cells("seleciona").Value = True Then
                valor = valor + Linha.Cells("valor").Value
                valorcorrecao = valorcorrecao + Linha.Cells("correcao").Value
                valormulta = valormulta + Linha.Cells("multa").Value
                valorjuros = valorjuros + Linha.Cells("juros").Value
                valortotal = valortotal + Linha.Cells("corrigido").Value
            End If

        Next
        FrmGuiaPagamento.TxtValor.Text = FormatNumber(valor, 2)
        FrmGuiaPagamento.TxtCorrecao.Text = FormatNumber(valorcorrecao, 2)
        FrmGuiaPagamento.TxtMulta.Text = FormatNumber(valormulta, 2)
        FrmGuiaPagamento.TxtJuros.Text = FormatNumber(valorjuros, 2)
        FrmGuiaPagamento.TxtValorCorrigido.Text = FormatNumber(valortotal, 2)

    End Sub

#End Region

#Region "Inclusao/Exclusao de Dados"

    ''' <summary>
    ''' Removes the rows staged in tb_tmp_guias_pagto for this user code. GerarGuias stores its rows
    ''' under WkCodUsuario, so passing that code clears them.
    ''' </summary>
    Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "delete from tb_tmp_guias_pagto WHERE usuario = @usuario"
        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cm.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cm.ExecuteNonQuery()
        conn.Close()
    End Sub


    ''' <summary>
    ''' Inserts each ticked grid row, together with an address, into tb_tmp_guias_pagto. All rows of
    ''' one call share one id, taken from a new Guid's hash. The function returns that Integer id,
    ''' or the string "Erro" if any step throws.
    ''' </summary>
    Function GerarGuias(contribuinte As String) As Object
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim valorpagar As Decimal = 0
        Dim vencimento As Date
        Dim valorcorrecao As Decimal = 0
        Dim valormulta As Decimal = 0
        Dim valorjuros As Decimal = 0
        Dim valorsugerido As Decimal = 0
        Dim endereco_localizacao As String = ""
        Dim nosso As Double = 0

        Dim id As Integer = 0
        id = Guid.NewGuid().GetHashCode() And Integer.MaxValue

        Try
            ' Each insert opens and closes the connection on its own, with no transaction, so rows
            ' inserted before a failure stay in the table.
            For Each Linha As DataGridViewRow In FrmGuiaPagamento.GridItens.Rows
                If Linha.Cells("seleciona").Value = True Then
                    ' Cleared for every row, so a registration with no address match is stored
                    ' with an empty address.
                    endereco_localizacao = ""
                    ' The contributor written for each row comes from that row's grid cell.
                    contribuinte = Linha.Cells("contribuinte").Value
                    sistema = Linha.Cells("sistema").Value
                    cadastro = Linha.Cells("cadastro").Value
                    ano = Linha.Cells("ano").Value
                    mes = Linha.Cells("mes").Value
                    parcela = Linha.Cells("parcela").Value
                    cddivida = Linha.Cells("cddivida").Value
                    cdsubdivida = Linha.Cells("cdsubdivida").Value
                    valorpagar = Linha.Cells("valor").Value
                    ' The vencimento cell holds text, which is converted to Date here.
                    vencimento = Linha.Cells("vencimento").Value
                    valorcorrecao = Linha.Cells("correcao").Value
                    valormulta = Linha.Cells("multa").Value
                    valorjuros = Linha.Cells("juros").Value
                    valorsugerido = Linha.Cells("corrigido").Value
                    nosso = Linha.Cells("nossonumero").Value

                    ' Sistema 2 takes its address from the IPTU register for the current exercise.
                    ' The inner join gives no address when the street code is missing from
                    ' tb_logradouro.
                    If sistema = 2 Then
                        Dim ds = New DataSet()
                        Dim linhads As DataRow
                        Dim da = New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao" & _
                                                                " from tb_cadastro_iptu" & _
                                                                " inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo" & _
                                                                " where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        da.Fill(ds)
                        If ds.Tables(0).Rows.Count > 0 Then
                            linhads = ds.Tables(0)(0)
                            ' The result looks like "codigo-street, N.º number   Bairro: district
                            ' Quadra: block  Lote: lot".
                            endereco_localizacao = linhads("codigo_logradouro").ToString & "-" & linhads("nome").ToString & ", N.º " & linhads("numero").ToString & "   Bairro: " & linhads("bairro").ToString & _
                            "  Quadra: " & linhads("quadra").ToString & "  Lote: " & linhads("lote_inscricao").ToString
                        End If
                        ds = Nothing
                        linhads = Nothing
                        da = Nothing
                    End If

                    ' Sistemas 3 and 4 take street, number and district from tb_cadastro_fiscal,
                    ' with no exercise filter.
                    If sistema = 3 Or sistema = 4 Then
                        Dim ds = New DataSet()
                        Dim linhads As DataRow
                        Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro " & _
                                                               "from tb_cadastro_fiscal " & _
                                                               "inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo " & _
                                                               "where tb_cadastro_fiscal.cadastro=@cadastro", conn)

                        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        da.Fill(ds)
                        If ds.Tables(0).Rows.Count > 0 Then
                            linhads = ds.Tables(0)(0)
                            endereco_localizacao = linhads("logradouro").ToString & "-" & linhads("nome").ToString & ", N.º " & linhads("numero").ToString & "   Bairro: " & linhads("bairro").ToString
                        End If
                        ds = Nothing
                        linhads = Nothing
                        da = Nothing
                    End If

                    ' Sistema 5 uses the property name and location, joined by "-". Any other
                    ' sistema gets no address.
                    If sistema = 5 Then
                        Dim ds = New DataSet()
                        Dim linhads As DataRow
                        Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao" & _
                                                               " from tb_cadastro_estrada" & _
                                                               " where tb_cadastro_estrada.cadastro=@cadastro", conn)
                        da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                        da.Fill(ds)
                        If ds.Tables(0).Rows.Count > 0 Then
                            linhads = ds.Tables(0)(0)
                            endereco_localizacao = linhads("nome_propriedade").ToString & "-" & linhads("localizacao").ToString
                        End If
                        ds = Nothing
                        linhads = Nothing
                        da = Nothing
                    End If

                    Dim cm As New SqlClient.SqlCommand("", conn)

                    cm.CommandText = "INSERT INTO tb_tmp_guias_pagto(id,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_correcao,valor_multa,valor_juros,valor_sugerido,endereco_localizacao,usuario,nossonumero)" & _
                    " VALUES (@id,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@valor_correcao,@valor_multa,@valor_juros,@valor_sugerido,@endereco_localizacao,@usuario,@nossonumero)"
                    cm.Parameters.Add("@id", SqlDbType.Int).Value = id
                    cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                    cm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                    cm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                    cm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                    cm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                    cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                    cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                    cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = valorpagar
                    cm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                    cm.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valorjuros
                    cm.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valormulta
                    cm.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valorcorrecao
                    cm.Parameters.Add("@valor_sugerido", SqlDbType.Decimal).Value = valorsugerido
                    ' The parameter is sized at 255, so a longer address is cut to 255 characters
                    ' when it is sent.
                    cm.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
                    ' The row is stored under the current user's code, which is what DeletaDados
                    ' matches on.
                    cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                    cm.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nosso

                    If conn.State = ConnectionState.Closed Then conn.Open()
                    cm.ExecuteNonQuery()
                    conn.Close()
                    cm = Nothing
                End If
            Next
            ' This id is returned even when no row was ticked and nothing was inserted.
            Return id
        Catch ex As Exception
            ' The return type is Object so that this text can share it with the numeric id.
            Return "Erro"
        End Try
    End Function

#End Region
End Class
