' Queries a taxpayer's financial entries, computes corrected amounts for open installments, shows
' them on the FrmConsulta_Parc form and saves them as an extract. AlimentaContribuinte and
' AlimentaSistema fill the filter combos. ConsultaDivida then builds a filtered query over
' tb_cadastro_financeiro, computes each row's value and puts it in GridItens, and calls
' SomarValorGrid to total the grid. GravaExtrato reads GridItens back by column name and inserts
' each row into tb_consulta_debito under one random generation code, and DeletaDados removes a
' user's rows from that table. All methods share the module-level connection conn and the form's
' default instance; the WkExercicio, WkCodUsuario and WkAcumulaMulta globals also steer the
' results.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data.Common


Public Class dbConsulta_Parc

    ''' <summary>
    ''' Supplies CalculaCorrecao, CalculaMulta and CalculaJuros, which ConsultaDivida calls for each
    ''' overdue row when Receber is set.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Returns the contribuinte code of a registration. For sistema 2 it reads the property table
    ''' for the current exercise (WkExercicio). For every other sistema it reads the financial
    ''' entries. The result is 0 when no row matches.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim codigo As Integer = 0
        Dim TbResp As New DataSet
        Dim myDataRow As DataRow
        Dim adpResp As SqlClient.SqlDataAdapter
        Dim WkAux As String = ""

        If sistema = 2 Then
            ' The exercise filter comes from the global WkExercicio, not from a parameter, so the
            ' answer follows the exercise currently selected in the program.
            adpResp = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            adpResp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adpResp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            adpResp = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            adpResp.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adpResp.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        ' If conn is closed, Fill opens it and closes it again itself, so no explicit Open/Close
        ' is needed here.
        adpResp.Fill(TbResp)

        If TbResp.Tables(0).Rows.Count > 0 Then
            myDataRow = TbResp.Tables(0).Rows(0)
            ' Only the first matching row counts. The text is converted back to Integer by
            ' implicit conversion when it is assigned to codigo.
            codigo = myDataRow("contribuinte").ToString
        End If

        Return codigo
    End Function


    ''' <summary>
    ''' Resets the whole form: the search filters, the date (set to now), the result totals and both
    ''' grids. The totals are written as "0,00" to match the comma-decimal text that SomarValorGrid
    ''' produces.
    ''' </summary>
    Public Sub Limpar()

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
        FrmConsulta_Parc.TxtValor.Text = "0,00"
        FrmConsulta_Parc.TxtValorPago.Text = "0,00"
        FrmConsulta_Parc.TxtValorCorrigido.Text = "0,00"
        FrmConsulta_Parc.GridItens.Rows.Clear()
        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Same as Limpar, except that the search filters (consulta, contribuinte, sistema, cadastro)
    ''' are kept. Only the item fields, the totals and the grids are reset.
    ''' </summary>
    Public Sub Limpar1()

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

    ''' <summary>
    ''' Fills DataGridDetalhes with the entries linked to one debt. It matches rows whose
    ''' cddivida_parc/cdsubdivida_parc equal the given codes within the same sistema and
    ''' registration. The ano, mes and parcela arguments take no part in the query.
    ''' </summary>
    Public Sub AlimentaDetalhes(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim Tbdeb As New DataSet
        Dim adpdeb As SqlClient.SqlDataAdapter
        Dim wkGridDetalhes As DataGridViewRow

        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()
        ' The filter uses the _parc columns, not cddivida/cdsubdivida. So the rows found are those
        ' that point to the given debt, and the grid shows their own debt codes.
        adpdeb = New SqlClient.SqlDataAdapter("Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and cddivida_parc=@cddivida and cdsubdivida_parc=@cdsubdivida", conn)
        adpdeb.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        adpdeb.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        adpdeb.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        adpdeb.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        adpdeb.Fill(Tbdeb)
        FrmConsulta_Parc.DataGridDetalhes.Rows.Clear()


        ' Cells are added by position, so their order must match the column order defined for
        ' DataGridDetalhes on the form.
        For Each myDataRow As DataRow In Tbdeb.Tables(0).Rows

            Dim dr As New DataGridViewRow

            Dim TextBoxCellcontribuinte As New DataGridViewTextBoxCell
            TextBoxCellcontribuinte.Value = myDataRow("contribuinte").ToString
            dr.Cells.Add(TextBoxCellcontribuinte)

            Dim TextBoxCellsistema As New DataGridViewTextBoxCell
            TextBoxCellsistema.Value = myDataRow("sistema").ToString
            dr.Cells.Add(TextBoxCellsistema)

            Dim TextBoxCellcadastro As New DataGridViewTextBoxCell
            TextBoxCellcadastro.Value = myDataRow("seqsistema").ToString
            dr.Cells.Add(TextBoxCellcadastro)

            Dim TextBoxCellano As New DataGridViewTextBoxCell
            ' Year and month share one cell as "ano/mes". Debt and sub-debt are joined the same
            ' way below.
            TextBoxCellano.Value = myDataRow("ano").ToString + "/" + myDataRow("mes").ToString
            dr.Cells.Add(TextBoxCellano)

            Dim TextBoxCellparcela As New DataGridViewTextBoxCell
            TextBoxCellparcela.Value = myDataRow("parcela").ToString
            dr.Cells.Add(TextBoxCellparcela)

            Dim TextBoxCelldivida As New DataGridViewTextBoxCell
            TextBoxCelldivida.Value = myDataRow("cddivida").ToString + "/" + myDataRow("cdsubdivida").ToString
            dr.Cells.Add(TextBoxCelldivida)

            Dim TextBoxCellvencimento As New DataGridViewTextBoxCell
            ' Keeps only the first ten characters of the date text, which drops the time part that
            ' follows the date.
            TextBoxCellvencimento.Value = Mid(myDataRow("vencimento").ToString, 1, 10)
            dr.Cells.Add(TextBoxCellvencimento)

            Dim TextBoxCellvalor As New DataGridViewTextBoxCell
            TextBoxCellvalor.Value = myDataRow("valor").ToString
            dr.Cells.Add(TextBoxCellvalor)

            FrmConsulta_Parc.DataGridDetalhes.Rows.Add(dr)
            dr = Nothing
        Next

    End Sub
    ''' <summary>
    ''' Returns the description of a tributo for a given exercise and sistema. When no row matches,
    ''' ExecuteScalar gives Nothing, so the result is Nothing.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, Tributo As Integer)
        Dim SQL As New SqlClient.SqlCommand
        Dim resultado As String

        ' The integer arguments are concatenated straight into the SQL text. Only integer values
        ' reach here, because of the parameter types.
        SQL.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        SQL.Connection = conn

        ' Opens the shared connection only if it is closed and always closes it afterwards.
        ' Callers therefore find conn closed after this call.
        If conn.State = ConnectionState.Closed Then conn.Open()
        resultado = SQL.ExecuteScalar
        conn.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to the taxpayers that have no exclusion date, ordered by name. Any
    ''' failure is shown in a message box, and the combo is left as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim adp As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim Tb As New DataSet

            adp.Fill(Tb)

            ' The combo shows nome but its SelectedValue is codigo. That is the value the form can
            ' pass on as the contribuinte filter.
            FrmConsulta_Parc.CmbContribuinte.DataSource = Tb.Tables(0).DefaultView
            FrmConsulta_Parc.CmbContribuinte.DisplayMember = "nome"
            FrmConsulta_Parc.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub AlimentaSistema()
        Try
            ' The label reads "codigo - descricao", with the whole description.
            Dim adp As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim Tb As New DataSet
            adp.Fill(Tb)

            ' The combo's SelectedValue is the numeric codigo, while the text shown is the
            ' combined label built by the query.
            FrmConsulta_Parc.CmbSistema.DataSource = Tb.Tables(0).DefaultView

            FrmConsulta_Parc.CmbSistema.DisplayMember = "coluna12"
            FrmConsulta_Parc.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Checks whether a taxpayer code exists. It returns the string "Erro" when count(*) is 0 and
    ''' an empty string otherwise, so callers test for text rather than a number.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim SQL As New SqlClient.SqlCommand
        Dim resultado As Integer

        SQL.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        SQL.Connection = conn

        If conn.State = ConnectionState.Closed Then conn.Open()
        ' count(*) always yields one row, so ExecuteScalar is never Nothing here.
        resultado = SQL.ExecuteScalar
        conn.Close()

        If resultado = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Todos As Boolean, ByVal Pago As Boolean, ByVal Receber As Boolean, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)

        ' A Nothing sistema becomes "", so the tests below treat it as "no filter".
        If sistema = Nothing Then sistema = ""
        Dim i As Integer = 0
        Dim Dias As Integer = 0
        Dim VlrCorrecao As Decimal = 0.0
        Dim VlrMulta As Decimal = 0.0
        Dim VlrJuros As Decimal = 0.0
        Dim VlrParcela As Decimal = 0
        Dim VlrCorrigida As Decimal = 0
        Dim parcVenc As Date
        Dim ValorCancelado As Decimal = 0.0
        Dim Obs As String = ""
        Dim TbGrid As New DataSet

        ' "not sistema is null" is an always-present first condition, so every optional filter can
        ' be appended with a leading " and ".
        Dim SQL As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,data_inscricao_divida,valor_cancelado,pagamento,data_parcelamento,nossonumero,data_cancelamento,numero_certidao from tb_cadastro_financeiro where not sistema is null"
        'Monta SELECT dinamicamente
        If contribuinte <> "" Then SQL = SQL & " and contribuinte = @contribuinte"
        ' Each clause added here must have a parameter added under the same condition further
        ' down. SqlClient rejects a query that names an undeclared @variable, and the Catch below
        ' then shows that error.
        If sistema <> "" Then SQL = SQL & " and sistema = @sistema"
        If cadastro <> "" Then SQL = SQL & " and seqsistema = @cadastro"
        If ano <> "" Then SQL = SQL & " and ano = @ano"
        If mes <> "" Then SQL = SQL & " and mes = @mes"
        If parcela <> "" Then SQL = SQL & " and parcela = @parcela"
        ' Rows with cddivida 0 or less are always excluded, whatever the filters.
        SQL = SQL & " and cddivida > 0"
        If codsubdivida <> "" Then SQL = SQL & " and cdsubdivida = @codsubdivida"
        'Monta SELECT dinamicamente

        If Pago = True Then SQL = SQL & " and not pagamento is null and data_parcelamento is null and data_cancelamento is null" '(Consulta Pagos)
        ' Receber keeps only unpaid rows with a positive installment number. It is also the only
        ' mode in which the loop computes correction, fine and interest.
        If Receber = True Then SQL = SQL & " and pagamento is null and parcela > 0" '(Consulta a Receber)

        ' The sort groups rows by taxpayer and registration, then by year and debt, so the
        ' installments of one debt appear together.
        SQL = SQL & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        Try
            Dim adpdivida As New SqlClient.SqlDataAdapter(SQL, conn)
            ' The text arguments are converted by the parameter to the declared SQL types. A
            ' non-numeric filter text fails at Fill and ends up in the MsgBox.
            If contribuinte <> "" Then adpdivida.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            If sistema <> "" Then adpdivida.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            If cadastro <> "" Then adpdivida.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            If ano <> "" Then adpdivida.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            If mes <> "" Then adpdivida.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            If parcela <> "" Then adpdivida.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            If codsubdivida <> "" Then adpdivida.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida

            adpdivida.Fill(TbGrid)

            ' The grid is cleared before filling, so row index i below matches the position of the
            ' row just added.
            FrmConsulta_Parc.GridItens.Rows.Clear()

            For Each myDataRow As DataRow In TbGrid.Tables(0).Rows
                ' A row with no paid value and parcela 0 is skipped (the Then branch is empty).
                ' Only the Else branch builds a grid row.
                If IsDBNull(myDataRow("valor_pago")) And CDbl(myDataRow("parcela").ToString) = 0 Then
                Else
                    Dim dr As New DataGridViewRow

                    ' The cancelled amount is subtracted from the entry value, and null columns
                    ' count as 0. For example, valor 100,00 and valor_cancelado 30,00 give
                    ' VlrParcela 70,00.
                    If Not IsDBNull(myDataRow("valor_cancelado")) Then ValorCancelado = CDec(myDataRow("valor_cancelado").ToString) Else ValorCancelado = 0
                    If Not IsDBNull(myDataRow("valor")) Then VlrParcela = CDec(myDataRow("valor").ToString) Else VlrParcela = 0
                    VlrParcela = VlrParcela - ValorCancelado


                    If Receber = True Then
                        parcVenc = CDate(myDataRow("vencimento").ToString)
                        ' Charges apply only when the reference payment date is after the due
                        ' date. Otherwise the Else branch sets every charge to 0 and the corrected
                        ' value to the net value.
                        If CDate(Pagamento) > CDate(parcVenc) Then
                            'CORREÇÃO
                            If chcorrecao = True Then
                                ' The correction is computed on the net value from the due date to
                                ' the payment date and added to give VlrCorrigida. If chcorrecao
                                ' is off, the net value is used unchanged.
                                VlrCorrecao = CDec(objGeral.CalculaCorrecao(parcVenc, CDate(Pagamento), VlrParcela))
                                VlrCorrigida = CDec(VlrParcela + VlrCorrecao)
                            Else
                                VlrCorrigida = VlrParcela
                            End If
                            'CORREÇÃO

                            'MULTA
                            Dias = DateDiff(DateInterval.Day, CDate(parcVenc), CDate(Pagamento))
                            ' Delays of more than two days keep their count. For shorter delays, a
                            ' due date on Sunday (Weekday 1) or Saturday (7) sets Dias to 0. For
                            ' example, due on a Saturday and paid the next Monday gives 2, which
                            ' becomes 0. Due on a Friday and paid Monday gives 3, which is kept.
                            If Dias > 2 Then

                            Else
                                Select Case Weekday(CDate(parcVenc))
                                    Case 1
                                        Dias = 0
                                    Case 7
                                        Dias = 0
                                End Select
                            End If

                            If chmulta = True Then
                                ' The fine receives the corrected value, the adjusted day count,
                                ' Obs and the net value. It is then added to VlrCorrigida, so the
                                ' interest below starts from a total that already includes the
                                ' fine.
                                VlrMulta = CDec(objGeral.CalculaMulta(CDate(parcVenc), CDate(Pagamento), VlrCorrigida, Dias, Obs, 0, CDec(VlrParcela)))
                            Else
                                VlrMulta = 0
                            End If
                            VlrCorrigida = CDec(VlrCorrigida + VlrMulta)

                            'MULTA

                            'JUROS
                            If chjuros = True Then
                                ' When the first character of the global WkAcumulaMulta is "1",
                                ' the interest base removes the fine again: corrected value plus
                                ' fine, minus fine. Otherwise the interest is computed on the
                                ' value including the fine.
                                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                                    VlrJuros = CDec(objGeral.CalculaJuros(CDate(parcVenc), CDate(Pagamento), CDec(VlrCorrigida - VlrMulta), Dias, Obs, 0))
                                Else
                                    VlrJuros = CDec(objGeral.CalculaJuros(CDate(parcVenc), CDate(Pagamento), VlrCorrigida, Dias, Obs, 0))
                                End If
                            Else
                                VlrJuros = 0
                            End If
                            ' Final corrected value = net value + correction + fine + interest,
                            ' each term being 0 when its checkbox is off.
                            VlrCorrigida = CDec(VlrCorrigida + VlrJuros)
                            'JUROS

                        Else
                            Dias = 0
                            VlrCorrecao = 0
                            VlrMulta = 0
                            VlrJuros = 0
                            VlrCorrigida = VlrParcela
                        End If

                    End If

                    ' Cells are added by position. SomarValorGrid and GravaExtrato read them back
                    ' by column name (valor, corrigido, cadastro, pagamento and so on), so this
                    ' order must match the column order of GridItens.
                    Dim TextBoxCellcontribuinte As New DataGridViewTextBoxCell
                    TextBoxCellcontribuinte.Value = myDataRow("contribuinte").ToString
                    dr.Cells.Add(TextBoxCellcontribuinte)

                    Dim TextBoxCellsistema As New DataGridViewTextBoxCell
                    TextBoxCellsistema.Value = myDataRow("sistema").ToString
                    dr.Cells.Add(TextBoxCellsistema)

                    Dim TextBoxCellcadastro As New DataGridViewTextBoxCell
                    TextBoxCellcadastro.Value = myDataRow("seqsistema").ToString
                    dr.Cells.Add(TextBoxCellcadastro)

                    Dim TextBoxCellano As New DataGridViewTextBoxCell
                    TextBoxCellano.Value = myDataRow("ano").ToString
                    dr.Cells.Add(TextBoxCellano)

                    Dim TextBoxCellmes As New DataGridViewTextBoxCell
                    TextBoxCellmes.Value = myDataRow("mes").ToString
                    dr.Cells.Add(TextBoxCellmes)

                    Dim TextBoxCellparcela As New DataGridViewTextBoxCell
                    TextBoxCellparcela.Value = myDataRow("parcela").ToString
                    dr.Cells.Add(TextBoxCellparcela)

                    Dim TextBoxCellcoddivida As New DataGridViewTextBoxCell
                    TextBoxCellcoddivida.Value = myDataRow("cddivida").ToString
                    dr.Cells.Add(TextBoxCellcoddivida)

                    Dim TextBoxCellcodsubdiv As New DataGridViewTextBoxCell
                    TextBoxCellcodsubdiv.Value = myDataRow("cdsubdivida").ToString
                    dr.Cells.Add(TextBoxCellcodsubdiv)

                    Dim TextBoxCellvalor As New DataGridViewTextBoxCell
                    ' The valor column holds the net value, after the cancelled amount is removed,
                    ' not the raw valor column.
                    TextBoxCellvalor.Value = VlrParcela
                    dr.Cells.Add(TextBoxCellvalor)

                    Dim TextBoxCellvencimento As New DataGridViewTextBoxCell
                    TextBoxCellvencimento.Value = myDataRow("vencimento").ToString
                    dr.Cells.Add(TextBoxCellvencimento)

                    Dim TextBoxCellvalor_pago As New DataGridViewTextBoxCell
                    ' A null paid value is shown as "0,00" so that SomarValorGrid and GravaExtrato
                    ' can still convert the cell to Decimal.
                    If Not IsDBNull(myDataRow("valor_pago")) Then TextBoxCellvalor_pago.Value = myDataRow("valor_pago").ToString Else TextBoxCellvalor_pago.Value = "0,00"
                    dr.Cells.Add(TextBoxCellvalor_pago)

                    Dim TextBoxCellpagamento As New DataGridViewTextBoxCell
                    ' A null payment date becomes "". GravaExtrato tests for this empty text to
                    ' decide the status and to write NULL.
                    If Not IsDBNull(myDataRow("pagamento")) Then TextBoxCellpagamento.Value = myDataRow("pagamento").ToString Else TextBoxCellpagamento.Value = ""
                    dr.Cells.Add(TextBoxCellpagamento)

                    Dim TextBoxCellcorrigido As New DataGridViewTextBoxCell
                    TextBoxCellcorrigido.Value = VlrCorrigida
                    dr.Cells.Add(TextBoxCellcorrigido)

                    Dim TextBoxCelldata_inscricao_divida As New DataGridViewTextBoxCell
                    If Not IsDBNull(myDataRow("data_inscricao_divida")) Then TextBoxCelldata_inscricao_divida.Value = myDataRow("data_inscricao_divida").ToString Else TextBoxCelldata_inscricao_divida.Value = ""
                    dr.Cells.Add(TextBoxCelldata_inscricao_divida)

                    Dim TextBoxCellparcelamento As New DataGridViewTextBoxCell
                    ' The installment-plan date is shown only when the entry is not cancelled. A
                    ' cancelled entry leaves the parcelamento cell empty.
                    If Not IsDBNull(myDataRow("data_parcelamento")) And IsDBNull(myDataRow("data_cancelamento")) Then TextBoxCellparcelamento.Value = myDataRow("data_parcelamento").ToString Else TextBoxCellparcelamento.Value = ""
                    dr.Cells.Add(TextBoxCellparcelamento)

                    Dim TextBoxCellnossonumero As New DataGridViewTextBoxCell
                    TextBoxCellnossonumero.Value = myDataRow("nossonumero").ToString
                    dr.Cells.Add(TextBoxCellnossonumero)

                    Dim TextBoxCellcancelada As New DataGridViewTextBoxCell
                    If Not IsDBNull(myDataRow("data_cancelamento")) Then TextBoxCellcancelada.Value = myDataRow("data_cancelamento").ToString Else TextBoxCellcancelada.Value = ""
                    dr.Cells.Add(TextBoxCellcancelada)


                    FrmConsulta_Parc.GridItens.Rows.Add(dr)
                    ' Lets the form repaint after each added row while a long result loads.
                    Application.DoEvents()

                    ' Strike-through and gold highlighting are applied only when the search is
                    ' filtered by taxpayer.
                    If contribuinte <> "" Then
                        If Not IsDBNull(myDataRow("data_cancelamento")) Then
                            Dim fontpadrao = FrmConsulta_Parc.GridItens.DefaultCellStyle.Font
                            ' A cancelled entry is drawn in the grid's default font with
                            ' strike-through.
                            FrmConsulta_Parc.GridItens.Rows(i).DefaultCellStyle.Font = New Font(fontpadrao.Name, fontpadrao.Size, FontStyle.Strikeout)
                        End If

                        If Not IsDBNull(myDataRow("numero_certidao")) Then
                            ' Entries that have a certificate number get a gold background.
                            FrmConsulta_Parc.GridItens.Rows(i).DefaultCellStyle.BackColor = Color.Gold
                        End If

                    End If

                    ' i counts only rows actually added, so skipped rows do not shift the Rows(i)
                    ' styling above.
                    i = i + 1
                    dr = Nothing

                End If
13:
            Next
            ' Totals are recomputed from the cells just written, which refreshes the three summary
            ' fields.
            SomarValorGrid()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sums the net value, corrected value and paid value of every grid row and writes them with
    ''' two decimals. Each cell value is converted implicitly from a Decimal or from comma-decimal
    ''' text such as "0,00".
    ''' </summary>
    Public Sub SomarValorGrid()

        Dim vlr As Decimal = 0
        Dim valor_pago As Decimal = 0
        Dim Tvencido As Decimal = 0

        For Each Linha As DataGridViewRow In FrmConsulta_Parc.GridItens.Rows
            vlr = vlr + Linha.Cells("valor").Value
            Tvencido = Tvencido + Linha.Cells("corrigido").Value
            valor_pago = valor_pago + Linha.Cells("valor_pago").Value
        Next

        FrmConsulta_Parc.TxtValor.Text = FormatNumber(vlr, 2)
        FrmConsulta_Parc.TxtValorPago.Text = FormatNumber(valor_pago, 2)
        FrmConsulta_Parc.TxtValorCorrigido.Text = FormatNumber(Tvencido, 2)

    End Sub

    ''' <summary>
    ''' Saves the grid as an extract in tb_consulta_debito and returns the generation code that tags
    ''' this batch, or "Erro" on any failure. Correction, fine and interest are stored as 0. Only
    ''' the corrected total from the corrigido column is written.
    ''' </summary>
    Public Function GravaExtrato(ByVal atualizado As Date)
        Dim contribuinte As Integer = 0
        Dim sistema As Integer = 0
        Dim seqsistema As Double = 0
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
        Dim valor_corrigido As Decimal = 0
        Dim endereco_localizacao As String = ""
        Dim codigo_geracao As Integer = 0
        Dim pagto As String
        Dim vlrpagto As Decimal = 0
        Dim parcelado As String = ""
        Dim situacao As String = ""

        Dim WkSQL As String

        Dim Rand = New Random()
        ' Random.Next(999) gives a code from 0 to 998. The same code is written on every row of
        ' this call, so the caller can select the batch with it together with the user.
        codigo_geracao = Rand.Next(999)

        Try
            For Each Linha As DataGridViewRow In FrmConsulta_Parc.GridItens.Rows
                situacao = ""
                endereco_localizacao = ""
                contribuinte = Linha.Cells("contribuinte").Value
                sistema = Linha.Cells("sistema").Value
                seqsistema = Linha.Cells("cadastro").Value
                ano = Linha.Cells("ano").Value
                mes = Linha.Cells("mes").Value
                parcela = Linha.Cells("parcela").Value
                cddivida = Linha.Cells("cddivida").Value
                cdsubdivida = Linha.Cells("cdsubdivida").Value

                valor = Linha.Cells("valor").Value
                vencimento = Linha.Cells("vencimento").Value
                correcao = 0
                multa = 0
                juros = 0
                valor_corrigido = Linha.Cells("corrigido").Value
                pagto = Linha.Cells("pagamento").Value
                vlrpagto = Linha.Cells("valor_pago").Value
                ' Keeps the first ten characters of the plan-date text, which matches the
                ' VarChar(10) parameter below.
                parcelado = Mid(Linha.Cells("parcelamento").Value, 1, 10)

                ' Later tests override earlier ones, giving the order of precedence Pago >
                ' Parcelado > Cancelado. A row with an empty payment date always ends as "em
                ' Débito", even if it is cancelled or in a plan. "Pago" also needs a paid value
                ' above 0.
                If Linha.Cells("cancelada").Value <> "" Then situacao = "Cancelado"
                If parcelado <> "" Then situacao = "Parcelado"
                If pagto <> "" And vlrpagto > 0 Then situacao = "Pago"
                If pagto = "" Then situacao = "em Débito"

                'Buscar endereço do cadastro

                If sistema = 1 Then 'Água
                    ' The address depends on sistema: 1 uses the water connection table, 2 the
                    ' property table for the current exercise, 3 and 4 the fiscal table, and 5 the
                    ' road table. Any other sistema leaves endereco_localizacao empty.
                    Dim myDataRowEnd As DataRow
                    Dim TbEnd As New DataSet
                    Dim adpEND As New SqlClient.SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                    adpEND.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                    adpEND.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                    adpEND.Fill(TbEnd)

                    ' Only the first matching row is used, and the parts are joined into one text
                    ' line.
                    If TbEnd.Tables(0).Rows.Count > 0 Then
                        myDataRowEnd = TbEnd.Tables(0).Rows(0)
                        endereco_localizacao = myDataRowEnd("cod_logradouro").ToString + "-" + myDataRowEnd("nome").ToString + ", N.º " + myDataRowEnd("numero").ToString + "   Bairro: " + myDataRowEnd("bairro").ToString
                    End If

                    TbEnd = Nothing
                    myDataRowEnd = Nothing
                    adpEND = Nothing
                End If

                If sistema = 2 Then
                    Dim myDataRowEnd As DataRow
                    Dim TbEnd As New DataSet
                    ' Only this lookup also filters by exercise, using the global WkExercicio.
                    Dim adpEND As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                    adpEND.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                    adpEND.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                    adpEND.Fill(TbEnd)
                    If TbEnd.Tables(0).Rows.Count > 0 Then
                        myDataRowEnd = TbEnd.Tables(0).Rows(0)
                        endereco_localizacao = myDataRowEnd("codigo_logradouro").ToString + "-" + myDataRowEnd("nome").ToString + ", N.º " + myDataRowEnd("numero").ToString + "   Bairro: " + myDataRowEnd("bairro").ToString + "  Quadra: " + myDataRowEnd("quadra").ToString + "  Lote: " + myDataRowEnd("lote_inscricao").ToString
                    End If

                    TbEnd = Nothing
                    myDataRowEnd = Nothing
                    adpEND = Nothing
                End If

                If sistema = 3 Or sistema = 4 Then
                    Dim myDataRowEnd As DataRow
                    Dim TbEnd As New DataSet
                    Dim adpEND As New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                    adpEND.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                    adpEND.Fill(TbEnd)
                    If TbEnd.Tables(0).Rows.Count > 0 Then
                        myDataRowEnd = TbEnd.Tables(0).Rows(0)
                        endereco_localizacao = myDataRowEnd("logradouro").ToString + "-" + myDataRowEnd("nome").ToString + ", N.º " + myDataRowEnd("numero").ToString + "   Bairro: " + myDataRowEnd("bairro").ToString
                    End If

                    TbEnd = Nothing
                    myDataRowEnd = Nothing
                    adpEND = Nothing
                End If

                ' Sistema 5 rows get the property name and location instead of a street address.
                If sistema = 5 Then
                    Dim myDataRowEnd As DataRow
                    Dim TbEnd As New DataSet
                    Dim adpEND As New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                    adpEND.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
                    adpEND.Fill(TbEnd)
                    If TbEnd.Tables(0).Rows.Count > 0 Then
                        myDataRowEnd = TbEnd.Tables(0).Rows(0)
                        endereco_localizacao = myDataRowEnd("nome_propriedade").ToString + "-" + myDataRowEnd("localizacao").ToString
                    End If

                    TbEnd = Nothing
                    myDataRowEnd = Nothing
                    adpEND = Nothing
                End If

                Dim sqlCmd As New SqlClient.SqlCommand
                sqlCmd = New SqlClient.SqlCommand("", conn)
                ' Every grid row becomes one insert. The generation code and the current user
                ' (WkCodUsuario) identify the batch, and atualizado is stored as the date the
                ' values were computed up to.
                sqlCmd.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao)"

                sqlCmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                sqlCmd.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = codigo_geracao
                sqlCmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                sqlCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                sqlCmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                sqlCmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                sqlCmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                sqlCmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                sqlCmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                sqlCmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                sqlCmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                sqlCmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                sqlCmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                sqlCmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                sqlCmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                sqlCmd.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = valor_corrigido
                sqlCmd.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = endereco_localizacao
                sqlCmd.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                sqlCmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = vlrpagto
                ' An empty payment-date text is stored as NULL. Any other text is converted to a
                ' date by the parameter.
                If pagto <> "" Then sqlCmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagto Else sqlCmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
                sqlCmd.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = parcelado
                sqlCmd.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = situacao

                ' The connection is opened and closed for each row. If an exception occurs, the
                ' Catch returns "Erro", and rows inserted before the failing row stay in the
                ' table.
                If conn.State = ConnectionState.Closed Then conn.Open()
                sqlCmd.ExecuteNonQuery()
                conn.Close()

                sqlCmd = Nothing

            Next
            ' Like the "Erro" below, this is returned as Object, because the function has no
            ' declared type. Callers must tell a numeric code apart from that text.
            Return codigo_geracao

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Removes every extract row of the given user, whatever its generation code. The user id is
    ''' concatenated into the SQL, and conn is left closed.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim SQL As New SqlClient.SqlCommand()
        SQL.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario
        SQL.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        SQL.ExecuteNonQuery()
        conn.Close()
    End Sub
End Class
