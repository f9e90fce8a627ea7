Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports RestSharp
Imports Newtonsoft.Json.Linq
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Dictionary
Imports Stimulsoft.Report.Components
Imports System.Math
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

''' <summary>
''' Works on the open debts of one certificate, identified by certificate year and number, and
''' drives a partial settlement from start to end. ALIMENTA_GRID loads the debts into the form grid,
''' updates each one and spreads the paid amount over them in order. GravarGeracao then walks the
''' marked rows and settles, cancels or splits each one. The split uses BaixaOrigemParcial,
''' DesmembrarDebito, InserirFinanSeq1/2, GravaFinan and GravarFinanceiro. All database work goes
''' through the shared connection CadSis.conn. Each method opens it if it is closed and closes it
''' when done.
''' </summary>
Public Class dbExecucaoBaixaParcial
    ''' <summary>
    ''' Helper whose CalculaCorrecao, CalculaMulta, CalculaJuros, VerificaCancelamentoDesconto,
    ''' BuscaNossoNumero and GravarTbNossoNumero supply the update amounts and the new numbering.
    ''' Created once per instance in the constructor.
    ''' </summary>
    Protected objGeral As dbGeral
    ''' <summary>
    ''' Helper whose Importar is called by GravarGeracao for every settled row when no cancellation
    ''' is requested.
    ''' </summary>
    Protected objBaixa As dbBaixa
    Public Sub New()
        objGeral = New dbGeral()
        objBaixa = New dbBaixa()
    End Sub
    ''' <summary>
    ''' Inserts one header row into tb_execucao_movimento and returns its identity. It returns 0
    ''' when the insert affects no rows or when anything throws. It returns -99 when the identity
    ''' lookup itself fails. The stamp date is the current clock time and the user comes from the
    ''' global WkCodUsuario.
    ''' </summary>
    Public Function Gravar(cda_ano As Integer, cda_numero As Integer, data_pagamento As Date, data_credito As Date, valor_pago As Decimal, valor_cda_atual As Decimal, id_banco_baixa As Integer, observacoes As String)
        Try
            Dim id As Integer = 0
            Dim cmd As SqlCommand
            cmd = New SqlCommand("insert into tb_execucao_movimento(data,cda_ano,cda_numero,data_pagamento,data_credito,valor_pago,valor_cda_atual,id_banco_baixa,observacoes,usuario) values (@data,@cda_ano,@cda_numero,@data_pagamento,@data_credito,@valor_pago,@valor_cda_atual,@id_banco_baixa,@observacoes,@usuario)", CadSis.conn)
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = CDate(Date.Now)
            cmd.Parameters.Add("@cda_ano", SqlDbType.Int).Value = cda_ano
            cmd.Parameters.Add("@cda_numero", SqlDbType.Int).Value = cda_numero
            cmd.Parameters.Add("@data_pagamento", SqlDbType.Date).Value = data_pagamento
            cmd.Parameters.Add("@data_credito", SqlDbType.Date).Value = data_credito
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            cmd.Parameters.Add("@valor_cda_atual", SqlDbType.Decimal).Value = valor_cda_atual
            cmd.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = id_banco_baixa
            ' Observations are sent as VarChar(150), so a longer text is cut or rejected by the
            ' provider rather than stored whole.
            cmd.Parameters.Add("@observacoes", SqlDbType.VarChar, 150).Value = observacoes
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ' The connection may already be open when the caller holds it, so it is only opened
            ' when closed.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' ExecuteNonQuery gives the affected row count here (1 on success), not the key. The
            ' key is fetched next.
            id = cmd.ExecuteNonQuery()
            If id > 0 Then
                ' fIdentity must run before the Close below. @@IDENTITY belongs to the current
                ' session, so reading it after the connection is closed and reopened would not
                ' return this insert's key.
                id = fIdentity()
            End If
            CadSis.conn.Close()
            Return id
        Catch ex As Exception
            ' Any failure, including a closed or broken connection, is reported only as 0. Callers
            ' must treat 0 as "not saved".
            Return 0
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", CadSis.conn)
            da.Fill(ds)
            ' An empty result or a null identity makes Integer.Parse throw. That lands in the
            ' Catch and yields -99.
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Resets the partial payment form to its initial state: inputs empty, bank unselected, the
    ''' three totals back to zero and the grid unbound. The columns are cleared so that the next
    ''' ALIMENTA_GRID can rebuild them by position.
    ''' </summary>
    Public Sub limpar()
        FrmExecucaoBaixaParcial.TxtObservacao.Text = ""
        FrmExecucaoBaixaParcial.TxtAno.Text = ""
        FrmExecucaoBaixaParcial.TxtNumeroCDA.Text = ""
        FrmExecucaoBaixaParcial.TxtPagamento.Text = ""
        FrmExecucaoBaixaParcial.TxtCredito.Text = ""
        ' Assigning the number 0 to Text stores the string "0". The paid field therefore starts as
        ' zero rather than empty, which keeps a later CDec on it from failing.
        FrmExecucaoBaixaParcial.TxtValorPago.Text = 0
        ' A SelectedValue of -1 matches no bank id loaded by AlimentaBanco, so the combo shows no
        ' selection.
        FrmExecucaoBaixaParcial.CmbBanco.SelectedValue = -1
        FrmExecucaoBaixaParcial.LblCdaAtualizada.Text = "Valor CDA atualizado: R$ 0,00"
        FrmExecucaoBaixaParcial.LblPago.Text = "Valor Pago: R$ 0,00"
        FrmExecucaoBaixaParcial.LblReceber.Text = "Valor Receber: R$ 0,00"
        FrmExecucaoBaixaParcial.notasGridControl.DataSource = Nothing
        FrmExecucaoBaixaParcial.notasGridControl.Refresh()
        ' Without this, stale column settings would stay on the view and the index-based setup in
        ' ALIMENTA_GRID would apply to the wrong columns.
        FrmExecucaoBaixaParcial.notasGridView.Columns.Clear()
    End Sub
    ''' <summary>
    ''' Fills the bank combo from tb_cadbanc, ordered by description. The display text joins bank,
    ''' branch and description with " - " and the value is the bank id. Errors are swallowed, so a
    ''' failed load simply leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim da As New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExecucaoBaixaParcial.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmExecucaoBaixaParcial.CmbBanco.DisplayMember = "nomeadd"
            FrmExecucaoBaixaParcial.CmbBanco.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the certificate's open debts into the given grid, then computes an updated value for
    ''' each and spreads valorpago over them. It finally fills the three total labels. Rows are
    ''' ordered by inscription date and then by their keys, so the payment covers the earliest
    ''' inscribed debts first. It writes only to the in-memory DataSet; GravarGeracao later reads
    ''' that same DataSet back from the grid.
    ''' </summary>
    Public Sub ALIMENTA_GRID(ByVal consultaGridControl As DevExpress.XtraGrid.GridControl, consultaGridView As DevExpress.XtraGrid.Views.Grid.GridView, ByVal ano As Integer, ByVal numerocda As Double, ByVal pagamento As Date, ByVal valorpago As Decimal)
        Dim vencimento As Date
        Dim valor As Decimal = 0
        ' Declared as Object because it receives DateDiff's Long and is then decreased by the
        ' weekend rule before being handed to CalculaMulta and CalculaJuros.
        Dim dias As Object
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros As Decimal = 0
        Dim atualizado As Decimal = 0
        Try
            Dim contgrid As Integer
            ' Unbinding and clearing first lets a repeat search rebuild the columns from scratch.
            ' Otherwise the positional setup below would act on old columns.
            consultaGridControl.DataSource = Nothing
            consultaGridControl.Refresh()
            consultaGridView.Columns.Clear()
            ' Totals are reset before the query so that a failed search does not leave the
            ' previous certificate's figures on screen.
            FrmExecucaoBaixaParcial.LblCdaAtualizada.Text = "Valor CDA atualizado: R$ 0,00"
            FrmExecucaoBaixaParcial.LblPago.Text = "Valor Pago: R$ 0,00"
            FrmExecucaoBaixaParcial.LblReceber.Text = "Valor Receber: R$ 0,00"
            Dim swk As String
            Dim wkparcial As Decimal = 0
            Dim wksoma_atualizado As Decimal = 0
            ' The literal columns selecao, atualizado, vlrpago and parcial come back as
            ' placeholders that the loop below fills per row. Only rows with no payment date and
            ' no cancellation date are listed, so debts already settled or cancelled by
            ' GravarGeracao drop out of a later search.
            swk = "SELECT CONVERT (BIT,'0') AS selecao, contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida,livro_numero,livro_folha,0.00 as atualizado,0.00 as vlrpago,0.00 as parcial,data_parcelamento,wcddivida,wcdsubdivida,desconto_parcelamento as desconto from tb_cadastro_financeiro where ano_certidao=@ano and numero_certidao=@numerocda and pagamento is null and data_cancelamento is null order by data_inscricao_divida,sistema,seqsistema,cddivida,cdsubdivida,ano,mes,parcela"

            Dim adapter = New SqlDataAdapter(swk, CadSis.conn)
            adapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            ' numerocda is a Double and is sent as BigInt. A fractional value is converted by the
            ' provider, not rejected here.
            adapter.SelectCommand.Parameters.Add("@numerocda", SqlDbType.BigInt).Value = numerocda

            Dim ds = New DataSet()
            adapter.Fill(ds)

            consultaGridControl.DataSource = ds
            ' The table's name is used as DataMember so the grid binds to the first and only table
            ' of the set.
            consultaGridControl.DataMember = ds.Tables(0).ToString()

            consultaGridView.OptionsFind.ClearFindOnClose = True
            consultaGridView.OptionsView.ColumnAutoWidth = True
            consultaGridView.OptionsFilter.AllowFilterEditor = False

            ' Columns are configured by position in SELECT order, starting at 0 for selecao.
            ' Adding, removing or reordering a column in the query shifts every caption and width
            ' below.
            contgrid = -1

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "S"
            consultaGridView.Columns(contgrid).Width = 10
            ' Every column, including the selection checkbox, is read-only. The operator cannot
            ' change which rows are selected; only the distribution loop sets selecao.
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Contr."
            consultaGridView.Columns(contgrid).Width = 50
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Sistema"
            consultaGridView.Columns(contgrid).Width = 50
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Cadastro\Guia"
            consultaGridView.Columns(contgrid).Width = 80
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Ano"
            consultaGridView.Columns(contgrid).Width = 40
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Mês"
            consultaGridView.Columns(contgrid).Width = 30
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Parc."
            consultaGridView.Columns(contgrid).Width = 30
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "CD"
            consultaGridView.Columns(contgrid).Width = 20
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "SD"
            consultaGridView.Columns(contgrid).Width = 20
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Valor"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Vencimento"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Data Inscrição"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Livro"
            consultaGridView.Columns(contgrid).Width = 40
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Folha"
            consultaGridView.Columns(contgrid).Width = 40
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            ' The three computed columns are display-only. Their values are written by code, and
            ' GravarGeracao reads them back as the amounts to settle.
            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Vlr. Atualizado"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Vlr. Pago"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = True
            consultaGridView.Columns(contgrid).Caption = "Parcial"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            ' The last three configured columns are hidden but stay in the bound rows.
            ' GravarGeracao copies them into the entries created by a split. The desconto column
            ' after them is not configured here, so it keeps the grid's default settings.
            consultaGridView.Columns(contgrid).Visible = False
            consultaGridView.Columns(contgrid).Caption = "data_parcelamento"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = False
            consultaGridView.Columns(contgrid).Caption = "wcddivida"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            contgrid = contgrid + 1
            consultaGridView.Columns(contgrid).Visible = False
            consultaGridView.Columns(contgrid).Caption = "wcdsubdivida"
            consultaGridView.Columns(contgrid).Width = 60
            consultaGridView.Columns(contgrid).OptionsColumn.AllowEdit = False
            consultaGridView.Columns(contgrid).OptionsColumn.AllowMove = False

            Dim id_movimento As Integer = 0

            Dim valorparcial As Decimal = 0

            ' First pass: computes the updated value of each row and assigns payment to it. The
            ' working valorpago is a ByVal copy, so decreasing it does not change the caller's
            ' amount.
            For Each row As System.Data.DataRow In ds.Tables(0).Rows
                vencimento = row("vencimento")
                valor = row("valor")
                ' Correction, fine and interest apply only when payment is after the due date.
                ' Paying on or before the due date leaves the row at its face value.
                If pagamento > vencimento Then

                    correcao = objGeral.CalculaCorrecao(vencimento, pagamento, valor)

                    ' Correction is added first because the fine is computed on the corrected
                    ' amount.
                    atualizado = valor + correcao

                    dias = DateDiff(DateInterval.Day, vencimento, pagamento)
                    ' Short delays on a weekend due date are reduced so that a payment on the next
                    ' business day counts as on time. Example: due Saturday (Weekday 7), paid
                    ' Monday: DateDiff gives 2, minus 2 leaves 0 days. Due Sunday (Weekday 1),
                    ' paid Monday: 1 minus 1 leaves 0.
                    If dias <= 2 Then
                        Dim wkdia As Integer
                        wkdia = Weekday(vencimento, vbSunday)
                        If wkdia = 1 Or wkdia = 7 Then
                            If wkdia = 1 Then
                                dias = dias - 1
                            End If
                            If wkdia = 7 Then
                                dias = dias - 2
                            End If
                        End If
                    End If
                    ' The fine gets both the corrected base and the original valor, plus the
                    ' adjusted day count.
                    multa = objGeral.CalculaMulta(vencimento, pagamento, atualizado, dias, "Sim", 0, valor)
                    atualizado = atualizado + multa

                    ' When the first character of WkAcumulaMulta is "1", interest is computed on
                    ' the amount without the fine just added. Otherwise the fine is part of the
                    ' interest base. Example: corrected 110 and fine 2.20 give an interest base of
                    ' 110 under "1" and 112.20 otherwise.
                    If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                        juros = objGeral.CalculaJuros(vencimento, pagamento, atualizado - multa, dias, "Sim", 0)
                    Else
                        juros = objGeral.CalculaJuros(vencimento, pagamento, atualizado, dias, "Sim", 0)
                    End If

                    atualizado = atualizado + juros

                    ' A stored installment discount is added back to both interest and the updated
                    ' value, but only when VerificaCancelamentoDesconto answers "S" for this debt
                    ' and payment date. A null or zero discount changes nothing.
                    If Not IsDBNull(row("desconto")) Then
                        If row("desconto") > 0 Then
                            If objGeral.VerificaCancelamentoDesconto(row("sistema"), row("seqsistema"), row("cddivida"), row("cdsubdivida"), pagamento) = "S" Then
                                juros = juros + row("desconto")
                                atualizado = atualizado + row("desconto")
                            End If
                        End If
                    End If
                    row("atualizado") = atualizado
                Else
                    ' atualizado must also be set in this branch because the distribution step
                    ' below reads it. Otherwise it would keep the previous row's value.
                    atualizado = valor
                    row("atualizado") = valor
                End If
                ' Second step of each row: once the remaining payment reaches zero, later rows
                ' stay unselected with vlrpago and parcial at 0.00.
                If valorpago > 0 Then
                    ' Example with 150 paid over rows updated to 100 and 80. The first row is paid
                    ' in full (vlrpago 100, 50 left). The second gets vlrpago 50 and parcial 30,
                    ' and the remainder drops to 0.
                    If atualizado <= valorpago Then
                        row("selecao") = True
                        row("vlrpago") = atualizado
                        valorpago = valorpago - atualizado
                    Else
                        row("selecao") = True
                        row("vlrpago") = valorpago
                        ' A non-zero parcial marks the row that GravarGeracao will split into a
                        ' paid entry and a remaining entry. At most one row per run can get it,
                        ' because the remainder becomes 0 right after.
                        row("parcial") = atualizado - valorpago
                        valorpago = 0
                    End If
                End If
            Next

            ' Second pass over the whole table sums updated values, including rows the payment did
            ' not reach, so the label shows the full certificate total.
            For Each row As System.Data.DataRow In ds.Tables(0).Rows
                wksoma_atualizado = wksoma_atualizado + row.Item("atualizado")
            Next

            FrmExecucaoBaixaParcial.LblCdaAtualizada.Text = "Valor CDA atualizado: " & Format(wksoma_atualizado, "#,###0.00")
            ' The paid and due labels use the form's text box, not the valorpago parameter. The
            ' two must hold the same amount for the labels to agree with the distribution above.
            FrmExecucaoBaixaParcial.LblPago.Text = "Valor Pago: " & FrmExecucaoBaixaParcial.TxtValorPago.Text
            ' CDec on the text box throws when it is empty or not numeric. That falls into the
            ' Catch below, which shows the generic query error.
            FrmExecucaoBaixaParcial.LblReceber.Text = "Valor Receber: " & Format(wksoma_atualizado - CDec(FrmExecucaoBaixaParcial.TxtValorPago.Text), "#,###0.00")
        Catch g As Exception
            ' Any failure, whether in the query, the column setup or the calculation, ends in the
            ' same message. The grid may be left partly configured.
            MsgBox("Não foi possível realizar a consulta.", MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Applies the distribution held in the form grid's DataSet, one selected row at a time. A
    ''' fully covered row (parcial 0) is settled through objBaixa.Importar or, when wcancelamento is
    ''' not empty, cancelled in both financial tables. A partly covered row is first marked paid
    ''' under id_geracao, then split by DesmembrarDebito, and the paid piece is settled or cancelled
    ''' the same way. Each helper opens and closes the shared connection itself and no transaction
    ''' spans them, so rows handled before a failure stay written. Returns "" at the end, or "Erro"
    ''' if anything throws, the original row of a split cannot be marked paid or a cancellation
    ''' fails.
    ''' </summary>
    Public Function GravarGeracao(id_geracao As Integer, exercicioCda As Integer, numeroCda As Integer, pagamento As Date, credito As Date, id_banco As Integer, vlrPago As Decimal, observacoes As String, wcancelamento As String)
        Try
            Dim resultNossoNumero As String = ""
            Dim resultAgradecimento As Object
            Dim result As String = ""
            Dim nossonumero As Double = 0
            Dim sistema As Integer = 0
            Dim seqsistema As Double = 0
            Dim ano As Integer = 0
            Dim mes As Integer = 0
            Dim parcela As Integer = 0
            Dim cddivida As Integer = 0
            Dim cdsubdivida As Integer = 0
            Dim atualizado As Decimal = 0
            Dim vlrpago As Decimal = 0
            Dim parcial As Decimal = 0
            Dim wkcontribuinte As Double = 0
            Dim wkdata_inscricao_divida As String = ""
            Dim wkdata_parcelamento As String = ""
            Dim wkwcddivida As String = ""
            Dim wkwcdsubdivida As String = ""
            Dim wkvencimento As Date
            Dim wkvalor As Decimal = 0
            Dim ds As New DataSet
            ' Reads back the DataSet that ALIMENTA_GRID bound to the grid. ALIMENTA_GRID must have
            ' run for this screen first, or the cast or Tables(0) fails and the method returns
            ' "Erro".
            ds = FrmExecucaoBaixaParcial.notasGridControl.DataSource
            For Each row As System.Data.DataRow In ds.Tables(0).Rows
                ' Only rows selected by the distribution loop are processed. Rows beyond the paid
                ' amount are skipped.
                If row.Item("selecao") = True Then
                    wkcontribuinte = row.Item("contribuinte")
                    ' Missing dates and codes become "". GravarFinanceiro turns "" back into
                    ' database nulls for the new entries.
                    If Not IsDBNull(row.Item("data_inscricao_divida")) Then
                        wkdata_inscricao_divida = row.Item("data_inscricao_divida")
                    Else
                        wkdata_inscricao_divida = ""
                    End If
                    sistema = row.Item("sistema")
                    seqsistema = row.Item("seqsistema")
                    ano = row.Item("ano")
                    mes = row.Item("mes")
                    parcela = row.Item("parcela")
                    cddivida = row.Item("cddivida")
                    cdsubdivida = row.Item("cdsubdivida")
                    wkvalor = row.Item("valor")
                    wkvencimento = row.Item("vencimento")
                    atualizado = row.Item("atualizado")
                    vlrpago = row.Item("vlrpago")
                    parcial = row.Item("parcial")
                    If Not IsDBNull(row.Item("data_parcelamento")) Then
                        wkdata_parcelamento = row.Item("data_parcelamento")
                    Else
                        wkdata_parcelamento = ""
                    End If
                    If Not IsDBNull(row.Item("wcddivida")) Then
                        wkwcddivida = row.Item("wcddivida")
                    Else
                        wkwcddivida = ""
                    End If
                    If Not IsDBNull(row.Item("wcdsubdivida")) Then
                        wkwcdsubdivida = row.Item("wcdsubdivida")
                    Else
                        wkwcdsubdivida = ""
                    End If

                    If parcial = 0 Then
                        ' Looks up the existing row's number by its full key. A missing row yields
                        ' 0, which is then passed to Importar as is.
                        nossonumero = BuscaNossoNumero(wkcontribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
                        If wcancelamento = "" Then
                            ' Full settlement passes the paid amount and the row's original face
                            ' value, with both text flags empty.
                            resultAgradecimento = objBaixa.Importar(nossonumero, pagamento, credito, vlrpago, id_banco, wkvalor, "", wkvencimento, 5, "")
                        Else
                            ' The year is sent as both the lower and upper bound, so the update
                            ' covers exactly that year. Date.Now is passed as the cancellation
                            ' date and 0 as the exemption code, which is not empty and is
                            ' therefore stored as 0 rather than null.
                            result = GravaCancelamentoFinan(sistema, seqsistema, ano, ano, mes, parcela, cddivida, cdsubdivida, vlrpago, Date.Now, 0)
                            ' The detail table is only cancelled when the main table update
                            ' reported success; a failure returns "Erro".
                            If result = "" Then
                                GravaCancelamentoFinanSeq(sistema, seqsistema, ano, ano, mes, parcela, cddivida, cdsubdivida, Date.Now, 0)
                            Else
                                Return "Erro"
                            End If
                        End If
                        Continue For
                    Else
                        ' Step one of a split: the original row is marked paid on the payment date
                        ' and tied to id_geracao. This also removes it from the open-debt query.
                        If BaixaOrigemParcial(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, pagamento, id_geracao) <> "" Then Return "Erro"
                        ' The updated value and the paid amount decide the split ratio. The return
                        ' value is the subdivision code given to the paid piece, or "Erro". The
                        ' original inscription date is passed on to both pieces.
                        resultNossoNumero = DesmembrarDebito(id_geracao, wkdata_inscricao_divida, exercicioCda, numeroCda, wkcontribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, atualizado, vlrpago, wkdata_parcelamento, wkwcddivida, wkwcdsubdivida)
                        ' The returned code is converted to Integer here. A non-numeric "Erro"
                        ' result raises, and the outer Catch ends the whole loop.
                        nossonumero = BuscaNossoNumero(wkcontribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, resultNossoNumero)
                        If wcancelamento = "" Then
                            ' For the paid piece, the paid amount goes in both value positions and
                            ' the flag is "N", unlike a full settlement.
                            resultAgradecimento = objBaixa.Importar(nossonumero, pagamento, credito, vlrpago, id_banco, vlrpago, "N", wkvencimento, 5, "")
                        Else
                            ' Cancellation is applied to the new paid piece only. The remaining
                            ' piece created by the split stays open.
                            result = GravaCancelamentoFinan(sistema, seqsistema, ano, ano, mes, parcela, cddivida, resultNossoNumero, vlrpago, Date.Now, 0)
                            If result = "" Then
                                GravaCancelamentoFinanSeq(sistema, seqsistema, ano, ano, mes, parcela, cddivida, resultNossoNumero, Date.Now, 0)
                            Else
                                Return "Erro"
                            End If
                        End If
                        Continue For
                    End If
                End If
            Next
            Return ""
        Catch ex As Exception
            ' The caller gets no detail about which row failed. Rows handled earlier in this call
            ' are already written.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Marks matching open rows of tb_cadastro_financeiro as cancelled. It sets the payment date
    ''' and cancellation date to data_cancelamento, adds valor_cancelado to the stored value and
    ''' stores the exemption code. Every argument except sistema is an optional filter: an empty
    ''' string drops that condition. Numbers passed by callers arrive here as their string form.
    ''' </summary>
    Public Function GravaCancelamentoFinan(ByVal sistema As Integer, ByVal cadastro As String, ByVal ano As String, ByVal ano1 As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal valor_cancelado As Decimal, ByVal data_cancelamento As String, ByVal codigo_isencao_cancelamento As String)
        Dim command As SqlCommand = New SqlCommand("", CadSis.conn)
        Dim sql As String = ""
        Try
            ' The "pagamento is null" condition means rows that are already paid or cancelled are
            ' never touched again. This update also fills pagamento, so the rows drop out of
            ' ALIMENTA_GRID's open-debt list.
            sql = "update tb_cadastro_financeiro set pagamento = @data_cancelamento,valor_cancelado = isnull(valor_cancelado,0) + @valor_cancelado,data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento where pagamento is null and sistema = @sistema"
            'Se houver cadastro
            If cadastro <> "" Then sql += " and seqsistema = @cadastro"
            'Se houver ano
            If ano <> "" Then sql += " and ano >= @ano"
            'Se houver ano 1
            If ano1 <> "" Then sql += " and ano <= @ano1"
            'Se houver o mês
            If mes <> "" Then sql += " and mes = @mes"
            'Se houver parcela
            If parcela <> "" Then sql += " and parcela = @parcela" Else : sql += " and parcela > 0"
            'Se houver codigo da divida
            If coddivida <> "" Then sql += " and cddivida = @coddivida"
            'Se houver codigo da subdivida
            If codsubdivida <> "" Then sql += " and cdsubdivida = @codsubdivida"

            ' Parameters are added only for the filters appended above. A placeholder without a
            ' matching parameter would make the command fail.
            command.CommandText = sql

            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            'Se houver cadastro
            If cadastro <> "" Then command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            'Se houver ano
            If ano <> "" Then command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            'Se houver ano 1
            If ano1 <> "" Then command.Parameters.Add("@ano1", SqlDbType.Int).Value = ano1
            'Se houver o mês
            If mes <> "" Then command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            'Se houver parcela
            If parcela <> "" Then command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            'Se houver codigo da divida
            If coddivida <> "" Then command.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            'Se houver codigo da subdivida
            If codsubdivida <> "" Then command.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida

            command.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado

            ' An empty date is sent as null. A filled one is a string converted by the provider to
            ' Date, so it must be in a format the current culture can parse.
            If data_cancelamento = "" Then
                command.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                command.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If

            ' An empty exemption code is stored as null. Any other string must be convertible to
            ' Int.
            If codigo_isencao_cancelamento = "" Then
                command.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                command.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If

            ' Opened only when closed, then closed after the update. A caller that had the
            ' connection open finds it closed on return.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            command.ExecuteNonQuery()
            CadSis.conn.Close()
            Return ""
        Catch f As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same filters and same cancellation values as GravaCancelamentoFinan, applied to the detail
    ''' table tb_cadastro_financeiro_seq. It adds no cancelled amount. Returns "" or "Erro".
    ''' </summary>
    Public Function GravaCancelamentoFinanSeq(ByVal sistema As Integer, ByVal cadastro As String, ByVal ano As String, ByVal ano1 As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal data_cancelamento As String, ByVal codigo_isencao_cancelamento As String)
        Try
            Dim command As SqlCommand = New SqlCommand("", CadSis.conn)
            Dim sql As String = ""

            ' As in the main table, an empty parcela becomes "parcela > 0" instead of no
            ' condition, so rows with parcela 0 are never cancelled by these two methods.
            sql = "update tb_cadastro_financeiro_seq set pagamento = @data_cancelamento,data_cancelamento=@data_cancelamento,codigo_isencao_cancelamento=@codigo_isencao_cancelamento where pagamento is null and sistema = @sistema"
            'Se houver cadastro
            If cadastro <> "" Then sql += " and seqsistema = @cadastro"
            'Se houver ano
            If ano <> "" Then sql += " and ano >= @ano"
            'Se houver ano 1
            If ano1 <> "" Then sql += " and ano <= @ano1"
            'Se houver o mês
            If mes <> "" Then sql += " and mes = @mes"
            'Se houver parcela
            If parcela <> "" Then sql += " and parcela = @parcela" Else : sql += " and parcela > 0"
            'Se houver codigo da divida
            If coddivida <> "" Then sql += " and cddivida = @coddivida"
            'Se houver codigo da subdivida
            If codsubdivida <> "" Then sql += " and cdsubdivida = @codsubdivida"

            command.CommandText = sql

            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            'Se houver cadastro
            If cadastro <> "" Then command.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            'Se houver ano
            If ano <> "" Then command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            'Se houver ano 1
            If ano1 <> "" Then command.Parameters.Add("@ano1", SqlDbType.Int).Value = ano1
            'Se houver o mês
            If mes <> "" Then command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            'Se houver parcela
            If parcela <> "" Then command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            'Se houver codigo da divida
            If coddivida <> "" Then command.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            'Se houver codigo da subdivida
            If codsubdivida <> "" Then command.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida

            If data_cancelamento = "" Then
                command.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = DBNull.Value
            Else
                command.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            End If

            If codigo_isencao_cancelamento = "" Then
                command.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = DBNull.Value
            Else
                command.Parameters.Add("@codigo_isencao_cancelamento", SqlDbType.Int).Value = codigo_isencao_cancelamento
            End If

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            command.ExecuteNonQuery()
            CadSis.conn.Close()
            command = Nothing
            Return ""
        Catch f As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the nossonumero stored on the tb_cadastro_financeiro row that matches all eight key
    ''' fields. It returns 0 when no row matches or the value cannot be converted.
    ''' </summary>
    Public Function BuscaNossoNumero(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim nossonumero As Double = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select nossonumero from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' The 120-second timeout applies only to this lookup; the other commands keep the
            ' provider default.
            da.SelectCommand.CommandTimeout = 120
            da.Fill(ds)
            Dim row As DataRow
            ' Rows(0) throws when the key matches nothing. The Catch turns that into 0.
            row = ds.Tables(0).Rows(0)
            nossonumero = row.Item("nossonumero").ToString()
            Return nossonumero
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Marks one debt row as paid on the payment date and records the movement id with the same
    ''' date. GravarGeracao calls it before splitting, so the original amount is closed while its
    ''' two replacement entries are created. Returns "" or "Erro".
    ''' </summary>
    Public Function BaixaOrigemParcial(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal pagamento As Date, ByVal id_execucao_movto As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", CadSis.conn)

            ' The update has no "pagamento is null" condition, so it overwrites any earlier
            ' payment date on the same key.
            command.CommandText = "update tb_cadastro_financeiro set pagamento=@pagamento,data_execucao_movto=@pagamento,id_execucao_movto=@id_execucao_movto where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            command.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            command.Parameters.Add("@id_execucao_movto", SqlDbType.Int).Value = id_execucao_movto
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            command.ExecuteNonQuery()
            CadSis.conn.Close()
            command = Nothing
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Splits one partly paid debt into two new subdivisions under the same key. The paid piece
    ''' gets a share of every detail component in proportion to valorpago/valor. The remaining piece
    ''' gets exactly what is left. A tb_cadastro_financeiro entry is written for each. Returns the
    ''' paid piece's subdivision code as text, or "Erro".
    ''' </summary>
    Public Function DesmembrarDebito(ByVal id_movimento As Integer, ByVal data_inscricao As String, ByVal exercicioCda As Integer, ByVal numeroCda As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valorpago As Decimal, ByVal dataParcelamento As String, ByVal wcddivida As String, ByVal wcdsubdivida As String)
        Try
            Dim result As String = ""
            Dim wknovasubdivida As Integer = 0
            Dim wkporcentagem As Decimal = 0
            ' The search for a free subdivision code starts just after the current one.
            wknovasubdivida = cdsubdivida + 1
            ' The ratio is a percentage with two decimals. Example: updated value 250 and paid 100
            ' give 40.00. A zero valor divides by zero and returns "Erro" through the Catch.
            wkporcentagem = Math.Round(valorpago * 100 / valor, 2)

            ' Moves up one code at a time until no tb_cadastro_financeiro row uses it or the next
            ' code, which the remaining piece takes.
            While 1
1:
                If VerificaDuplicidadeFinan(sistema, seqsistema, ano, mes, parcela, cddivida, wknovasubdivida) > 0 OrElse VerificaDuplicidadeFinan(sistema, seqsistema, ano, mes, parcela, cddivida, wknovasubdivida + 1) > 0 Then
                    wknovasubdivida = wknovasubdivida + 1
                Else
                    Exit While
                End If
            End While
            ' Detail rows for the paid piece are created first because InserirFinanSeq2 reads them
            ' to compute the remainder.
            result = InserirFinanSeq1(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, wknovasubdivida, wkporcentagem)
            If result = "" Then
                ' The main-table entry is built from the detail rows just inserted, so it must
                ' follow InserirFinanSeq1. Its result decides whether the split goes on.
                result = GravaFinan(id_movimento, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, wknovasubdivida, data_inscricao, exercicioCda, numeroCda, dataParcelamento, wcddivida, wcdsubdivida)
            End If
            If result = "" Then
                ' Remainder detail rows are created under the code after the paid piece.
                result = InserirFinanSeq2(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, wknovasubdivida)
            End If
            If result = "" Then
                result = GravaFinan(id_movimento, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, wknovasubdivida + 1, data_inscricao, exercicioCda, numeroCda, dataParcelamento, wcddivida, wcdsubdivida)
            End If
            If result = "" Then
                ' The Integer code is stored in the String result. The caller converts it back to
                ' use it as a subdivision code.
                result = wknovasubdivida
            End If
            Return result
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Copies every detail row of the original subdivision to the new code. Each amount (value,
    ''' discount, fee, correction, fine, interest) is scaled by porcentagem and rounded to two
    ''' decimals in SQL. Example: 40.00% of 120.00 gives 48.00. Due date and tax code are copied
    ''' unchanged. Returns "" or "Erro".
    ''' </summary>
    Public Function InserirFinanSeq1(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal cdsubdividaNovo As Integer, ByVal porcentagem As Decimal)
        Try

            Dim command As SqlCommand = New SqlCommand("", CadSis.conn)
            ' A single INSERT...SELECT handles all tax rows of the subdivision at once. If the
            ' original has no detail rows, nothing is inserted and no error is raised.
            command.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento) select sistema,seqsistema,ano,mes,parcela,cddivida,@cdsubdividanovo as cdsubdivida,tributo,vencimento,round(valor * @porcentagem / 100,2) as valor,round(desconto_parcelamento * @porcentagem / 100,2) as desconto_parcelamento,round(honorario_parcelamento * @porcentagem / 100,2) as honorario_parcelamento,round(correcao_parcelamento * @porcentagem / 100,2) as correcao_parcelamento ,round(multa_parcelamento * @porcentagem / 100,2) as multa_parcelamento ,round(juros_parcelamento * @porcentagem / 100,2) as juros_parcelamento  from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            command.Parameters.Add("@cdsubdividanovo", SqlDbType.Int).Value = cdsubdividaNovo
            command.Parameters.Add("@porcentagem", SqlDbType.Decimal).Value = porcentagem
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            command.ExecuteNonQuery()
            command = Nothing
            CadSis.conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Creates the remainder detail rows under cdsubdividaNovo + 1. For each tax row of the
    ''' original, it subtracts the matching paid-piece amounts written by InserirFinanSeq1. Because
    ''' it subtracts instead of scaling again, the two pieces always add back exactly to the
    ''' original. Example: 120.00 minus 48.00 gives 72.00 even when rounding would disagree.
    ''' </summary>
    Public Function InserirFinanSeq2(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal cdsubdividaNovo As Integer)
        Try
            Dim tributo As Integer = 0
            Dim valor As Decimal = 0
            Dim valor1 As Decimal = 0
            Dim vencimento As Date
            Dim desconto_parcelamento As Decimal = 0
            Dim honorario_parcelamento As Decimal = 0
            Dim correcao_parcelamento As Decimal = 0
            Dim multa_parcelamento As Decimal = 0
            Dim juros_parcelamento As Decimal = 0
            Dim valor2 As Decimal = 0
            Dim desconto_parcelamento1 As Decimal = 0
            Dim honorario_parcelamento1 As Decimal = 0
            Dim correcao_parcelamento1 As Decimal = 0
            Dim multa_parcelamento1 As Decimal = 0
            Dim juros_parcelamento1 As Decimal = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida order by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo", CadSis.conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)
            ' Null components on the original count as 0, so the remainder of a null component is
            ' 0 minus the paid piece's value.
            For Each row As System.Data.DataRow In ds.Tables(0).Rows
                tributo = row.Item("tributo").ToString()
                valor = row.Item("valor").ToString()
                If Not IsDBNull(row.Item("desconto_parcelamento")) Then desconto_parcelamento = row.Item("desconto_parcelamento") Else desconto_parcelamento = 0
                If Not IsDBNull(row.Item("honorario_parcelamento")) Then honorario_parcelamento = row.Item("honorario_parcelamento") Else honorario_parcelamento = 0
                If Not IsDBNull(row.Item("correcao_parcelamento")) Then correcao_parcelamento = row.Item("correcao_parcelamento") Else correcao_parcelamento = 0
                If Not IsDBNull(row.Item("multa_parcelamento")) Then multa_parcelamento = row.Item("multa_parcelamento") Else multa_parcelamento = 0
                If Not IsDBNull(row.Item("juros_parcelamento")) Then juros_parcelamento = row.Item("juros_parcelamento") Else juros_parcelamento = 0

                Dim vlrsql As String = ""
                ' Looks up the paid piece's row for the same tax code. It must already exist:
                ' Rows(0) throws when InserirFinanSeq1 did not create it, and the method returns
                ' "Erro" with earlier tax rows already inserted.
                Dim da1 As New SqlDataAdapter("Select valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo", CadSis.conn)
                Dim ds1 As New DataSet
                da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                da1.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                da1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                da1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                da1.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                da1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                da1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdividaNovo
                da1.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                da1.Fill(ds1)
                Dim row1 As DataRow
                row1 = ds1.Tables(0).Rows(0)
                valor1 = row1.Item("valor")
                If Not IsDBNull(row1.Item("desconto_parcelamento")) Then desconto_parcelamento1 = row1.Item("desconto_parcelamento") Else desconto_parcelamento1 = 0
                If Not IsDBNull(row1.Item("honorario_parcelamento")) Then honorario_parcelamento1 = row1.Item("honorario_parcelamento") Else honorario_parcelamento1 = 0
                If Not IsDBNull(row1.Item("correcao_parcelamento")) Then correcao_parcelamento1 = row1.Item("correcao_parcelamento") Else correcao_parcelamento1 = 0
                If Not IsDBNull(row1.Item("multa_parcelamento")) Then multa_parcelamento1 = row1.Item("multa_parcelamento") Else multa_parcelamento1 = 0
                If Not IsDBNull(row1.Item("juros_parcelamento")) Then juros_parcelamento1 = row1.Item("juros_parcelamento") Else juros_parcelamento1 = 0

                ' The remainder is computed for every component, so every amount of the original
                ' is fully shared between the two pieces.
                valor2 = valor - valor1
                honorario_parcelamento = honorario_parcelamento - honorario_parcelamento1
                desconto_parcelamento = desconto_parcelamento - desconto_parcelamento1
                correcao_parcelamento = correcao_parcelamento - correcao_parcelamento1
                multa_parcelamento = multa_parcelamento - multa_parcelamento1
                juros_parcelamento = juros_parcelamento - juros_parcelamento1
                Dim command As SqlCommand = New SqlCommand("", CadSis.conn)
                ' Copies the due date from the original row through a SELECT filtered by tax code.
                ' Each original tax row yields one remainder row, as long as the tax code is
                ' unique within the subdivision.
                command.CommandText = "INSERT INTO tb_cadastro_financeiro_seq(sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,valor,desconto_parcelamento,honorario_parcelamento,correcao_parcelamento,multa_parcelamento,juros_parcelamento) select sistema,seqsistema,ano,mes,parcela,cddivida,@cdsubdividanovo,@tributo,vencimento,@valor,@desconto_parcelamento,@honorario_parcelamento,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and tributo=@tributo"
                command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                ' The remainder always sits one code above the paid piece that was passed in.
                command.Parameters.Add("@cdsubdividanovo", SqlDbType.Int).Value = cdsubdividaNovo + 1
                command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor2
                command.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                command.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
                command.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
                command.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
                command.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
                command.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                command.ExecuteNonQuery()
                command = Nothing
                CadSis.conn.Close()
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Counts tb_cadastro_financeiro rows that use the given full key, including the subdivision.
    ''' DesmembrarDebito uses it to find an unused code. Any error goes on to DesmembrarDebito,
    ''' which returns "Erro".
    ''' </summary>
    Public Function VerificaDuplicidadeFinan(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim command As SqlCommand = New SqlCommand("", CadSis.conn)
            Dim result As Integer

            ' Only the main table is checked, not tb_cadastro_financeiro_seq.
            command.CommandText = "Select count(*) from tb_cadastro_financeiro where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            command.CommandTimeout = 120
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            command.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' The Object from ExecuteScalar is converted implicitly to Integer.
            result = command.ExecuteScalar()
            CadSis.conn.Close()
            Return result
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Creates the tb_cadastro_financeiro entry for one split piece from its detail rows in
    ''' tb_cadastro_financeiro_seq. Amounts are summed per key and due date, so a piece whose tax
    ''' rows share one due date gives one entry. Each entry gets a fresh number from
    ''' objGeral.BuscaNossoNumero. Returns "" when done, or "Erro" when an entry is not written or
    ''' after showing the error text in a message box.
    ''' </summary>
    Public Function GravaFinan(ByVal id_execucao_movto As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal Data_Inscricao_Divida As String, ByVal ano_certidao As Integer, ByVal numero_certidao As Integer, ByVal data_parcelamento As String, ByVal wcddivida As String, ByVal wcdsubdivida As String)
        Dim sistema_prenota As String = ""
        Dim nossonumero As Integer = 0
        Dim ds As New DataSet
        Dim correcao_parcelamento As Decimal = 0
        Dim multa_parcelamento As Decimal = 0
        Dim juros_parcelamento As Decimal = 0
        Dim desconto_parcelamento As Decimal = 0
        Dim honorario_parcelamento As Decimal = 0
        Try
            ' The grouping includes the due date, so detail rows with different due dates give
            ' separate entries. No detail rows give no entry and no error.
            Dim da As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,sum(valor) as valor,sum(correcao_parcelamento) as correcao,sum(multa_parcelamento) as multa, sum(juros_parcelamento) as juros,sum(honorario_parcelamento) as honorario,sum(desconto_parcelamento) as desconto from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida group by sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento", CadSis.conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)
            For Each row As System.Data.DataRow In ds.Tables(0).Rows
                ' A new number is drawn for every grouped row before the insert that uses it.
                nossonumero = objGeral.BuscaNossoNumero()
                If Not IsDBNull(row.Item("correcao")) Then correcao_parcelamento = row.Item("correcao") Else correcao_parcelamento = 0
                If Not IsDBNull(row.Item("multa")) Then multa_parcelamento = row.Item("multa") Else multa_parcelamento = 0
                If Not IsDBNull(row.Item("juros")) Then juros_parcelamento = row.Item("juros") Else juros_parcelamento = 0
                If Not IsDBNull(row.Item("desconto")) Then desconto_parcelamento = row.Item("desconto") Else desconto_parcelamento = 0
                If Not IsDBNull(row.Item("honorario")) Then honorario_parcelamento = row.Item("honorario") Else honorario_parcelamento = 0
                ' Year, month, installment, value and due date are taken from the summed row
                ' through text conversions. The key fields and the certificate and source codes
                ' passed in by DesmembrarDebito are used as given.
                If GravarFinanceiro(id_execucao_movto, contribuinte, sistema, seqsistema, row.Item("ano").ToString(), Integer.Parse(row.Item("mes").ToString()), row.Item("parcela").ToString(), cddivida, cdsubdivida, Decimal.Parse(row.Item("valor").ToString()), Date.Parse(row.Item("vencimento").ToString()), nossonumero, Data_Inscricao_Divida, correcao_parcelamento, multa_parcelamento, juros_parcelamento, honorario_parcelamento, ano_certidao, numero_certidao, desconto_parcelamento, data_parcelamento, wcddivida, wcdsubdivida) <> "" Then Return "Erro"
            Next
            ' sistema_prenota is never assigned in this method, so success always returns "".
            Return sistema_prenota
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one tb_cadastro_financeiro entry for a split piece, then registers its number
    ''' through objGeral.GravarTbNossoNumero. The entry carries ano_certidao and numero_certidao,
    ''' the same fields ALIMENTA_GRID filters on, and id_execucao_movto ties it to the movement.
    ''' Returns "" or "Erro".
    ''' </summary>
    Public Function GravarFinanceiro(ByVal id_execucao_movto As Integer, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal vencimento As Date, ByVal nossonumero As Integer, ByVal data_inscricao_divida As String, ByVal correcao_parcelamento As Decimal, ByVal multa_parcelamento As Decimal, ByVal juros_parcelamento As Decimal, ByVal honorario_parcelamento As Decimal, ByVal ano_certidao As Integer, ByVal numero_certidao As Integer, ByVal desconto_parcelamento As Decimal, ByVal data_parcelamento As String, ByVal wcddivida As String, ByVal wcdsubdivida As String)
        Dim command As SqlCommand = New SqlCommand("", CadSis.conn)
        Dim ret As Integer = 0
        Dim sql As String = ""

        sql = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,nossonumero,data_inscricao_divida,correcao_parcelamento,multa_parcelamento,juros_parcelamento,honorario_parcelamento,ano_certidao,numero_certidao,desconto_parcelamento,id_execucao_movto,data_parcelamento,wcddivida,wcdsubdivida) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@nossonumero,@data_inscricao_divida,@correcao_parcelamento,@multa_parcelamento,@juros_parcelamento,@honorario_parcelamento,@ano_certidao,@numero_certidao,@desconto_parcelamento,@id_execucao_movto,@data_parcelamento,@wcddivida,@wcdsubdivida)"

        Try
            command.CommandText = sql
            command.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            command.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            command.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            command.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            command.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            command.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            command.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            command.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            command.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            command.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            command.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            ' Empty optional texts are stored as null. Filled ones are strings converted by the
            ' provider to Date or Int, so they must be parseable in the current culture.
            If data_inscricao_divida <> "" Then
                command.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            Else
                command.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = DBNull.Value
            End If
            command.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            command.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            command.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            command.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
            command.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
            command.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            command.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            command.Parameters.Add("@id_execucao_movto", SqlDbType.Int).Value = id_execucao_movto

            If data_parcelamento <> "" Then
                command.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            Else
                command.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = DBNull.Value
            End If


            If wcddivida <> "" Then
                command.Parameters.Add("@wcddivida", SqlDbType.Int).Value = wcddivida
            Else
                command.Parameters.Add("@wcddivida", SqlDbType.Int).Value = DBNull.Value
            End If

            If wcdsubdivida <> "" Then
                command.Parameters.Add("@wcdsubdivida", SqlDbType.Int).Value = wcdsubdivida
            Else
                command.Parameters.Add("@wcdsubdivida", SqlDbType.Int).Value = DBNull.Value
            End If

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' The number is registered only after the insert succeeds. If the insert throws,
            ' GravarTbNossoNumero is not called.
            command.ExecuteNonQuery()
            CadSis.conn.Close()

            objGeral.GravarTbNossoNumero(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, nossonumero)
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
