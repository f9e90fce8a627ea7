''' <summary>
''' Reads and writes the controls of FrmConsulta_Parc directly and runs every query through the
''' shared conn. Data adapters open conn on Fill when it is closed and close it again afterwards.
''' The command-based methods open conn only if it is closed and always close it after executing. So
''' on success none of them leaves conn open, even if a caller had opened it before.
''' </summary>
Public Class dbConsulta_Parc

    ''' <summary>
    ''' Created once per instance in the constructor; ConsultaDivida uses it for the correction,
    ''' fine and interest amounts of overdue records.
    ''' </summary>
    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral
    End Sub
    ''' <summary>
    ''' Returns the contribuinte of the first matching record, or 0 when nothing matches. sistema 2
    ''' is looked up in tb_cadastro_iptu for the exercise held in CadSis.WkExercicio. Every other
    ''' sistema is looked up in tb_cadastro_financeiro by sistema and seqsistema. The return type is
    ''' undeclared, so callers receive an Object boxing an Integer.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim dt As New DataSet
        Dim dr As DataRow
        Dim da As SqlClient.SqlDataAdapter
        Dim strcod As String = ""

        If sistema = 2 Then
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        ' Fill opens conn itself when it is closed and closes it again, so no explicit Open is
        ' needed here.
        da.Fill(dt)
        If dt.Tables(0).Rows.Count > 0 Then
            dr = dt.Tables(0).Rows(0)
            ' The column text is converted implicitly to Integer. A null contribuinte yields empty
            ' text, and converting empty text to Integer throws.
            contribuinte = dr.Item("contribuinte").ToString
        End If
        Return contribuinte
    End Function
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------------------------------------------------------------------------------

    Public Sub Limpar()
        ' Full reset of the search fields, both combos, the filters, the totals and both grids.
        ' Limpar1 below does the same but keeps TxtConsulta, TxtContribuinte, both combos and
        ' TxtCadastro.
        FrmConsulta_Parc.TxtConsulta.Text = ""
        FrmConsulta_Parc.TxtContribuinte.Text = ""
        FrmConsulta_Parc.TxtVencimento.Value = Now
        FrmConsulta_Parc.CmbContribuinte.SelectedValue = -1
        FrmConsulta_Parc.CmbSistema.SelectedValue = -1
        FrmConsulta_Parc.TxtCadastro.Text = ""
        FrmConsulta_Parc.TxtAno.Text = ""
        FrmConsulta_Parc.TxtMes.Text = ""
        FrmConsulta_Parc.TxtParcela.Text = ""
        FrmConsulta_Parc.TxtCodSubDivida.Text = ""
        ' Totals go back to the comma-decimal text, in the same form that SomarValorGrid later
        ' writes through FormatNumber.
        FrmConsulta_Parc.TxtValor.Text = "0,00"
        FrmConsulta_Parc.TxtValorPago.Text = "0,00"
        FrmConsulta_Parc.TxtValorCorrigido.Text = "0,00"
        FrmConsulta_Parc.GridItens.Rows.Clear()
        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------

    Public Sub Limpar1()
        ' Clears the filters, totals and grids but not the taxpayer, sistema and cadastro fields,
        ' so a new search for the same record starts from empty grids and zero totals.
        FrmConsulta_Parc.TxtVencimento.Value = Now
        FrmConsulta_Parc.TxtAno.Text = ""
        FrmConsulta_Parc.TxtMes.Text = ""
        FrmConsulta_Parc.TxtParcela.Text = ""
        FrmConsulta_Parc.TxtCodSubDivida.Text = ""
        FrmConsulta_Parc.TxtValor.Text = "0,00"
        FrmConsulta_Parc.TxtValorPago.Text = "0,00"
        FrmConsulta_Parc.TxtValorCorrigido.Text = "0,00"
        FrmConsulta_Parc.GridItens.Rows.Clear()
        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------------------------------

    Public Sub AlimentaDetalhes(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        ' Fills DataGridDetalhes with every tb_cadastro_financeiro row of the given sistema and
        ' seqsistema whose cddivida_parc and cdsubdivida_parc equal the given debt codes. Eight
        ' cells are built per row and added by position, not by name. Their order must therefore
        ' stay the same as the grid's column order.
        Dim wkC1 As DataGridViewCell
        Dim wkC2 As DataGridViewCell
        Dim wkC3 As DataGridViewCell
        Dim wkC4 As DataGridViewCell
        Dim wkC5 As DataGridViewCell
        Dim wkC6 As DataGridViewCell
        Dim wkC7 As DataGridViewCell
        Dim wkC8 As DataGridViewCell

        Dim dt As New DataSet
        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()
        Dim da As New SqlClient.SqlDataAdapter("Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida and cdsubdivida_parc=@cdsubdivida", conn)
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        da.Fill(dt)
        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()
        For Each dr As DataRow In dt.Tables(0).Rows
            Dim grd As New DataGridViewRow

            wkC1 = New DataGridViewTextBoxCell
            wkC1.Value = dr.Item("contribuinte").ToString
            grd.Cells.Add(wkC1)

            wkC2 = New DataGridViewTextBoxCell
            wkC2.Value = dr.Item("sistema").ToString
            grd.Cells.Add(wkC2)

            wkC3 = New DataGridViewTextBoxCell
            wkC3.Value = dr.Item("seqsistema").ToString
            grd.Cells.Add(wkC3)

            wkC4 = New DataGridViewTextBoxCell
            ' Year and month are joined with a slash and no zero padding, so mes 3 shows as 3, not
            ' 03.
            wkC4.Value = dr.Item("ano").ToString & "/" & dr.Item("mes").ToString
            grd.Cells.Add(wkC4)

            wkC5 = New DataGridViewTextBoxCell
            wkC5.Value = dr.Item("parcela").ToString
            grd.Cells.Add(wkC5)

            wkC6 = New DataGridViewTextBoxCell
            ' Debt and sub-debt codes are joined the same way: cddivida 4 and cdsubdivida 12 show
            ' as 4/12.
            wkC6.Value = dr.Item("cddivida").ToString & "/" & dr.Item("cdsubdivida").ToString
            grd.Cells.Add(wkC6)

            wkC7 = New DataGridViewTextBoxCell
            ' Keeps the first ten characters of the date's text. This drops the time part when the
            ' date prints in a ten-character form such as dd/MM/yyyy.
            wkC7.Value = Mid(dr.Item("vencimento").ToString, 1, 10)
            grd.Cells.Add(wkC7)

            wkC8 = New DataGridViewTextBoxCell
            wkC8.Value = dr.Item("valor").ToString
            grd.Cells.Add(wkC8)

            FrmConsulta_Parc.DataGridDetalhes.Rows.Add(grd)
            grd = Nothing
        Next
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)

        ' Returns the descricao of the tributo for that exercicio and sistema. ExecuteScalar
        ' yields Nothing when no row matches, so nome is Nothing in that case.
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim nome As String = cmd.ExecuteScalar()
        ' Closed unconditionally after the read, so a caller that had conn open finds it closed
        ' after this call.
        conn.Close()
        Return nome
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub AlimentaContribuinte()
        ' Binds CmbContribuinte to all taxpayers without dt_exclusao, sorted by nome. The combo
        ' shows nome and returns codigo as SelectedValue. A failed query leaves the combo as it
        ' was and shows the error message.
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dt As New DataSet
            da.Fill(dt)
            FrmConsulta_Parc.CmbContribuinte.DataSource = dt.Tables(0).DefaultView
            FrmConsulta_Parc.CmbContribuinte.DisplayMember = "nome"
            FrmConsulta_Parc.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AlimentaSistema()
        Try
            ' The text reads "codigo - descricao", the whole description; codigo is returned as
            ' SelectedValue, and an error shows its message.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dt As New DataSet
            da.Fill(dt)
            FrmConsulta_Parc.CmbSistema.DataSource = dt.Tables(0).DefaultView
            FrmConsulta_Parc.CmbSistema.DisplayMember = "coluna12"
            FrmConsulta_Parc.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------

    Public Function BuscaContribuinte(ByVal codigo As Integer)

        ' Checks that the taxpayer code exists. It returns the text "Erro" when the count is 0 and
        ' empty text otherwise, so callers test a string, not a Boolean.
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim contador As Integer = cmd.ExecuteScalar()
        conn.Close()
        If contador = 0 Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function

    '-----------------------------------------------------------------------------------------------------------------------------
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Todos As Boolean, ByVal Pago As Boolean, ByVal Receber As Boolean, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        ' Fills GridItens with the financial records that match the given filters. When Receber is
        ' set, it also recomputes each overdue amount up to Pagamento, with optional correction,
        ' fine and interest. An empty string means "no filter" for each text argument, and a
        ' sistema of Nothing becomes empty text so the comparisons below hold. Totals are
        ' recomputed at the end through SomarValorGrid.
        If sistema = Nothing Then sistema = ""
        Dim contador As Integer = 0
        Dim dias_atraso As Integer = 0
        ' These accumulators are declared once and reused across rows. When Receber is false they
        ' are never assigned, so corrigido stays 0 and the corrected column shows 0 on every row.
        Dim correcao As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim Desconto As Decimal = 0
        Dim Valor As Decimal = 0
        Dim DescricaoTributo As String = ""
        Dim SqlEx As String
        Dim Vencimento As Date

        Dim gdS1, gdS2, gdS3, gdS4, gdS5, gdS6, gdS7, gdS8, gdS9, gdS10, gdS11, gdS12, gdS13, gdS14, gdS15, gdS16, gdS17 As DataGridViewCell

        Dim dt As New DataSet
        ' Base query. Each filter below appends a clause with a named parameter, and that
        ' parameter is added later only under the same condition. A clause and its parameter must
        ' therefore be added or removed together, or the query fails for a missing or extra
        ' parameter.
        Dim SqlA As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null"
        If contribuinte <> "" Then SqlA = SqlA & " and contribuinte = @contribuinte"
        If sistema <> "" Then SqlA = SqlA & " and sistema = @sistema"
        If cadastro <> "" Then SqlA = SqlA & " and seqsistema = @cadastro"
        If ano <> "" Then SqlA = SqlA & " and ano = @ano"
        If mes <> "" Then SqlA = SqlA & " and mes = @mes"
        If parcela <> "" Then SqlA = SqlA & " and parcela = @parcela"
        ' Records with cddivida of 0 or less are always excluded, whatever filters are given.
        SqlA = SqlA & " and cddivida > 0"
        If codsubdivida <> "" Then SqlA = SqlA & " and cdsubdivida = @codsubdivida"
        ' Pago keeps paid records that have no data_parcelamento and no data_cancelamento. Receber
        ' keeps unpaid records with parcela above zero. With both set the query matches nothing,
        ' because one requires pagamento and the other requires it to be null.
        If Pago Then SqlA = SqlA & " and not pagamento is null and data_parcelamento is null and data_cancelamento is null"
        If Receber Then SqlA = SqlA & " and pagamento is null and parcela > 0"

        'Ordenar por Parcela
        SqlA = SqlA & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        Try
            Dim da As New SqlClient.SqlDataAdapter(SqlA, conn)
            ' The values arrive as strings and are converted to the declared SQL types when the
            ' query runs. Non-numeric text fails there, and the Catch at the end shows the message
            ' and ends the method.
            If contribuinte <> "" Then da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            If cadastro <> "" Then da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If ano <> "" Then da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If mes <> "" Then da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            If parcela <> "" Then da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            If codsubdivida <> "" Then da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            da.Fill(dt)

            ' The grid is cleared only after Fill succeeds, so a failed query leaves the previous
            ' results on screen.
            FrmConsulta_Parc.GridItens.Rows.Clear()
            For Each dr As DataRow In dt.Tables(0).Rows
                'Se o status estiver vazio trato
                If IsDBNull(dr.Item("valor_pago")) And CDbl(dr.Item("parcela").ToString) = 0 Then
                Else
                    ' Rows with a null valor_pago and parcela 0 fall into the empty branch above.
                    ' They are never shown and do not advance contador.
                    Dim grd As New DataGridViewRow
                    If Not IsDBNull(dr.Item("valor_cancelado")) Then Desconto = CDec(dr.Item("valor_cancelado").ToString) Else Desconto = 0
                    If Not IsDBNull(dr.Item("valor")) Then Valor = CDec(dr.Item("valor").ToString) Else Valor = 0
                    ' Net amount is valor minus valor_cancelado, with either one counting as 0
                    ' when null. For example, valor 150,00 with 30,00 cancelled gives 120,00,
                    ' which is both displayed and used as the base of the recalculation.
                    Valor = Valor - Desconto
                    '------------------------------------------------
                    If Receber Then 'TRATA CORREÇÃO CASO SEJA PARA RECEBER
                        'PARA FINS DE CALCULO DE MULTA E JUROS
                        Vencimento = dr.Item("vencimento").ToString
                        ' Charges are added only when the chosen payment date is after the due
                        ' date. Otherwise the Else branch zeroes every part and corrigido equals
                        ' the net amount.
                        If Pagamento > Vencimento Then 'SE O PAGAMENTO FOR MAIOR CALCULA CORREÇÃO,MULTA E JUROS E CORRIGIDO
                            If chcorrecao Then
                                ' The correction comes from objGeral using the due date, the
                                ' payment date and the net amount. corrigido is net plus
                                ' correction, or just net when chcorrecao is off.
                                correcao = CDec(objGeral.CalculaCorrecao(Vencimento, Pagamento, Valor))
                                corrigido = Valor + correcao
                            Else
                                corrigido = Valor
                            End If
                            ' Lateness is counted in calendar days between the due date and the
                            ' payment date.
                            dias_atraso = DateDiff(DateInterval.Day, Vencimento, Pagamento)
                            ' With the default week start, Weekday returns 1 for Sunday and 7 for
                            ' Saturday. A due date on a weekend paid at most two days late
                            ' therefore counts as zero days late: due Saturday and paid Monday
                            ' gives DateDiff 2, which becomes 0. The fine and interest calls still
                            ' run, receiving that zero.
                            If dias_atraso <= 2 Then
                                Select Case Weekday(Vencimento)
                                    Case 1, 7
                                        dias_atraso = 0
                                End Select
                            End If
                            If chmulta Then
                                ' The fine is computed on the corrected amount and then added to
                                ' corrigido. DescricaoTributo is passed as declared; it is never
                                ' set in this method.
                                multa = CDec(objGeral.CalculaMulta(Vencimento, Pagamento, corrigido, dias_atraso, DescricaoTributo, 0, Valor))
                            Else
                                multa = 0
                            End If
                            corrigido = corrigido + multa
                            If chjuros Then
                                ' When the first character of WkAcumulaMulta is "1", interest is
                                ' computed on corrigido minus multa, that is net plus correction
                                ' without the fine. Otherwise the fine is included in the base.
                                ' For example, net 100, correction 5 and fine 2 give a base of 105
                                ' in the first case and 107 in the second.
                                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                    juros = CDec(objGeral.CalculaJuros(Vencimento, Pagamento, corrigido - multa, dias_atraso, DescricaoTributo, 0))
                                Else
                                    juros = CDec(objGeral.CalculaJuros(Vencimento, Pagamento, corrigido, dias_atraso, DescricaoTributo, 0))
                                End If
                            Else
                                juros = 0
                            End If
                            ' Final amount = net + correction + fine + interest, with each part
                            ' zero when its checkbox is off.
                            corrigido = corrigido + juros

                        Else
                            dias_atraso = 0
                            correcao = 0
                            multa = 0
                            juros = 0
                            corrigido = Valor
                        End If

                    End If
                    'FIM TRATA CORREÇÃO
                    '---------------------------------------------------------------------
                    gdS1 = New DataGridViewTextBoxCell
                    ' Seventeen cells are added by position, so their order must match GridItens'
                    ' columns. SomarValorGrid and GravaExtrato read those columns by name, such as
                    ' valor, corrigido, valor_pago, pagamento, parcelamento and cancelada.
                    gdS1.Value = dr.Item("contribuinte").ToString
                    grd.Cells.Add(gdS1)

                    gdS2 = New DataGridViewTextBoxCell
                    gdS2.Value = dr.Item("sistema").ToString
                    grd.Cells.Add(gdS2)

                    gdS3 = New DataGridViewTextBoxCell
                    gdS3.Value = dr.Item("seqsistema").ToString
                    grd.Cells.Add(gdS3)

                    gdS4 = New DataGridViewTextBoxCell
                    gdS4.Value = dr.Item("ano").ToString
                    grd.Cells.Add(gdS4)

                    gdS5 = New DataGridViewTextBoxCell
                    gdS5.Value = dr.Item("mes").ToString
                    grd.Cells.Add(gdS5)

                    gdS6 = New DataGridViewTextBoxCell
                    gdS6.Value = dr.Item("parcela").ToString
                    grd.Cells.Add(gdS6)

                    gdS7 = New DataGridViewTextBoxCell
                    gdS7.Value = dr.Item("cddivida").ToString
                    grd.Cells.Add(gdS7)

                    gdS8 = New DataGridViewTextBoxCell
                    gdS8.Value = dr.Item("cdsubdivida").ToString
                    grd.Cells.Add(gdS8)

                    gdS9 = New DataGridViewTextBoxCell
                    ' The net amount after cancellation is shown here, not the raw valor, so both
                    ' the totals and the saved statement use the net value.
                    gdS9.Value = Valor
                    grd.Cells.Add(gdS9)

                    gdS10 = New DataGridViewTextBoxCell
                    gdS10.Value = dr.Item("vencimento").ToString
                    grd.Cells.Add(gdS10)

                    gdS11 = New DataGridViewTextBoxCell
                    ' "0,00" for an unpaid record keeps the cell convertible to a number when
                    ' SomarValorGrid adds it up.
                    If Not IsDBNull(dr.Item("valor_pago")) Then gdS11.Value = dr.Item("valor_pago").ToString Else gdS11.Value = "0,00"
                    grd.Cells.Add(gdS11)

                    gdS12 = New DataGridViewTextBoxCell
                    ' Empty text marks an unpaid record. GravaExtrato reads it that way and stores
                    ' a null payment date.
                    If Not IsDBNull(dr.Item("pagamento")) Then gdS12.Value = dr.Item("pagamento").ToString Else gdS12.Value = ""
                    grd.Cells.Add(gdS12)

                    gdS13 = New DataGridViewTextBoxCell
                    gdS13.Value = corrigido
                    grd.Cells.Add(gdS13)

                    gdS14 = New DataGridViewTextBoxCell
                    If Not IsDBNull(dr.Item("data_inscricao_divida")) Then gdS14.Value = dr.Item("data_inscricao_divida").ToString Else gdS14.Value = ""
                    grd.Cells.Add(gdS14)

                    gdS15 = New DataGridViewTextBoxCell
                    ' The installment date is shown only when the record is not cancelled, so
                    ' GravaExtrato never rates a cancelled row as "Parcelado".
                    If Not IsDBNull(dr.Item("data_parcelamento")) And IsDBNull(dr.Item("data_cancelamento")) Then gdS15.Value = dr.Item("data_parcelamento").ToString Else gdS15.Value = ""

                    grd.Cells.Add(gdS15)

                    gdS16 = New DataGridViewTextBoxCell
                    gdS16.Value = dr.Item("nossonumero").ToString
                    grd.Cells.Add(gdS16)

                    gdS17 = New DataGridViewTextBoxCell
                    If Not IsDBNull(dr.Item("data_cancelamento")) Then gdS17.Value = dr.Item("data_cancelamento").ToString Else gdS17.Value = ""

                    grd.Cells.Add(gdS17)

                    FrmConsulta_Parc.GridItens.Rows.Add(grd)
                    ' Lets the form repaint and handle input while rows are still being added.
                    My.Application.DoEvents()

                    'se tiver um contribuinte selecionado riscar os registros que estão cancelados
                    'e marcar em dourado os que têm certidão
                    If contribuinte <> "" Then
                        If Not IsDBNull(dr.Item("data_cancelamento")) Then
                            'mudo o estilo da fonte toda da linha
                            Dim f As Font
                            f = FrmConsulta_Parc.GridItens.DefaultCellStyle.Font
                            ' contador equals the index of the row just added. The grid was
                            ' cleared before the loop, and contador rises only for rows that were
                            ' actually added. Moving the increment or the skip test would style
                            ' the wrong row.
                            FrmConsulta_Parc.GridItens.Rows(contador).DefaultCellStyle.Font = New Font(f.Name, f.Size, FontStyle.Strikeout)
                        End If
                        If Not IsDBNull(dr.Item("numero_certidao")) Then FrmConsulta_Parc.GridItens.Rows(contador).DefaultCellStyle.BackColor = Color.Gold


                    End If

                    contador = contador + 1
                    grd = Nothing
                End If

            Next
            ' Totals are computed only after every row is processed. An exception leaves the grid
            ' partly filled and the totals unchanged.
            SomarValorGrid()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Adds up the valor, corrigido and valor_pago columns of every GridItens row, read by column
    ''' name. The cells hold Decimal values or text and are converted implicitly with the current
    ''' culture, so text such as "0,00" reads as zero.
    ''' </summary>
    Public Sub SomarValorGrid()

        Dim somavalor As Decimal = 0
        Dim somapago As Decimal = 0
        Dim somacorrigido As Decimal = 0

        For Each row As DataGridViewRow In FrmConsulta_Parc.GridItens.Rows
            somavalor += row.Cells("valor").Value
            somacorrigido += row.Cells("corrigido").Value
            somapago += (row.Cells("valor_pago").Value)
        Next row

        ' FormatNumber with two decimals writes each total in the current culture's format,
        ' matching the "0,00" that Limpar sets.
        FrmConsulta_Parc.TxtValor.Text = FormatNumber(somavalor, 2)
        FrmConsulta_Parc.TxtValorPago.Text = FormatNumber(somapago, 2)
        FrmConsulta_Parc.TxtValorCorrigido.Text = FormatNumber(somacorrigido, 2)
    End Sub

    ''' <summary>
    ''' Copies every GridItens row into tb_consulta_debito under one generation code and the current
    ''' user. Each row also gets a status text, an address looked up by sistema, and atualizado as
    ''' atualizado_ate. The method returns the generation code that identifies this batch. On any
    ''' exception it returns the text "Erro" instead, and rows inserted before the failure remain in
    ''' the table.
    ''' </summary>
    Public Function GravaExtrato(ByVal atualizado As Date)
        Dim contribuinte As Integer = 0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim coddivida As Integer = 0
        Dim codsubdivida As Integer = 0
        Dim valor As Decimal = 0
        Dim vencimento As Date
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim corrigido As Decimal = 0
        Dim endereco As String = ""
        Dim codigo_geracao As Integer = 0
        Dim pagamento As String
        Dim valorpago As Decimal = 0
        Dim parcelamento As String = ""
        Dim situacao As String = ""
        Dim rnd As New Random
        ' Random.Next(999) gives a value from 0 to 998. Earlier batches are removed by DeletaDados
        ' per usuario, not by this code.
        codigo_geracao = rnd.Next(999)

        Try


            For Each row As DataGridViewRow In FrmConsulta_Parc.GridItens.Rows
                situacao = ""
                endereco = ""
                contribuinte = row.Cells("contribuinte").Value
                sistema = row.Cells("sistema").Value
                cadastro = row.Cells("cadastro").Value
                ano = row.Cells("ano").Value
                mes = row.Cells("mes").Value
                parcela = row.Cells("parcela").Value
                coddivida = row.Cells("cddivida").Value
                codsubdivida = row.Cells("cdsubdivida").Value
                valor = row.Cells("valor").Value
                vencimento = row.Cells("vencimento").Value
                ' Correction, fine and interest are saved as zero; only the combined corrigido
                ' from the grid is kept.
                correcao = 0
                multa = 0
                juros = 0
                corrigido = row.Cells("corrigido").Value
                ' Empty text here means unpaid, as written by ConsultaDivida.
                pagamento = row.Cells("pagamento").Value
                valorpago = row.Cells("valor_pago").Value
                ' Takes the first ten characters of the installment date text, matching the
                ' ten-character @parcelado parameter.
                parcelamento = Mid(row.Cells("parcelamento").Value, 1, 10)

                'Definir a situação do Registro
                If row.Cells("cancelada").Value <> "" Then situacao = "Cancelado"
                ' Each later test overrides the earlier ones, so their order sets the precedence.
                ' An unpaid record always ends as "em Débito", even if cancelled or installed. A
                ' record with a payment date but valor_pago 0 keeps "Cancelado" or "Parcelado" if
                ' either applied, and otherwise keeps empty text.
                If parcelamento <> "" Then situacao = "Parcelado"
                If pagamento <> "" And valorpago > 0 Then situacao = "Pago"
                If pagamento = "" Then situacao = "em Débito"

                'Montar Endereço
                If sistema = 1 Then
                    ' For sistema 1 the address comes from tb_cadlig_agua joined to tb_logradouro
                    ' by cadastro. The first match gives "code-street, N.º number   Bairro:
                    ' district", and with no match endereco stays empty.
                    Dim dt As New DataSet
                    Dim dr As DataRow
                    Dim da As New SqlClient.SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                    da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                    da.Fill(dt)
                    If dt.Tables(0).Rows.Count > 0 Then
                        dr = dt.Tables(0).Rows(0)
                        endereco = dr.Item("cod_logradouro").ToString & "-" & dr.Item("nome").ToString & ", N.º " & dr.Item("numero").ToString & "   Bairro: " & dr.Item("bairro").ToString
                    End If
                    dt = Nothing
                    dr = Nothing
                    da = Nothing
                End If
                If sistema = 2 Then
                    Dim dt As New DataSet
                    Dim dr As DataRow
                    ' For sistema 2 the lookup is limited to the exercise in WkExercicio, and
                    ' quadra and lote_inscricao are appended to the text.
                    Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                    da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                    da.Fill(dt)
                    If dt.Tables(0).Rows.Count > 0 Then
                        dr = dt.Tables(0).Rows(0)
                        endereco = dr.Item("codigo_logradouro").ToString & "-" & dr.Item("nome").ToString & ", N.º " & dr.Item("numero").ToString & "   Bairro: " & dr.Item("bairro").ToString & "  Quadra: " & dr.Item("quadra").ToString & "  Lote: " & dr.Item("lote_inscricao").ToString
                    End If
                    dt = Nothing
                    dr = Nothing
                    da = Nothing

                End If
                If sistema = 3 Or sistema = 4 Then
                    Dim dt As New DataSet
                    Dim dr As DataRow
                    ' sistema 3 and sistema 4 share the tb_cadastro_fiscal lookup.
                    Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                    da.Fill(dt)
                    If dt.Tables(0).Rows.Count > 0 Then
                        dr = dt.Tables(0).Rows(0)
                        endereco = dr.Item("logradouro").ToString & "-" & dr.Item("nome").ToString & ", N.º " & dr.Item("numero").ToString & "   Bairro: " & dr.Item("bairro").ToString
                    End If
                    dt = Nothing
                    dr = Nothing
                    da = Nothing

                End If
                If sistema = 5 Then
                    Dim dt As New DataSet
                    Dim dr As DataRow
                    ' sistema 5 uses nome_propriedade and localizacao; any sistema not handled
                    ' above is saved with an empty address.
                    Dim da As New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                    da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                    da.Fill(dt)
                    If dt.Tables(0).Rows.Count > 0 Then
                        dr = dt.Tables(0).Rows(0)
                        endereco = dr.Item("nome_propriedade").ToString & "-" & dr.Item("localizacao").ToString
                    End If
                    dt = Nothing
                    dr = Nothing
                    da = Nothing
                End If


                ' One insert per grid row, each opening and closing conn separately; no
                ' transaction groups them.
                Dim cmd As New SqlClient.SqlCommand("", conn)
                cmd.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES " &
                                  "(@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"
                cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = coddivida
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = codsubdivida
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                cmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = corrigido
                cmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco
                cmd.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valorpago

                ' Turns the payment text back into a date parameter; empty text is stored as a
                ' database null.
                If pagamento <> "" Then
                    cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                Else
                    cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
                End If
                cmd.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = parcelamento
                cmd.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situacao

                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
                cmd = Nothing

            Next

            ' Returns the generation code as an Integer on success. Callers must tell it apart
            ' from the "Erro" string returned below.
            Return codigo_geracao

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Removes every statement row saved for that user, whatever its generation code.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario

        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
End Class
