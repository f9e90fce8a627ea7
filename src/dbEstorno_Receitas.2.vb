' Loads lookup lists and paid installments into the form FrmEstorno_Receitas, then undoes a chosen
' payment by clearing its payment columns in tb_cadastro_financeiro and
' tb_cadastro_financeiro_seq. Before any clearing, GravarExtornoBaixa and GravarExtornoBaixaDam
' write an audit trail. GravarEstorno inserts a header row into tb_estorno_receitas and gets its
' identity from fIdentity, and GravarEstornoDetalhes then copies the matching
' tb_cadastro_financeiro_seq rows under that id. Every method uses the shared connection conn; the
' writers open it when it is closed and close it after their step, and they read the globals
' WkExercicio, WkCodUsuario and WkCodigoMovimento. Each SQL command commits on its own, so the
' order of the steps decides what is already written when a later step fails.
Imports System.Data.SqlClient
''' <summary>
''' Holds no state of its own. It reaches the form through its default instance FrmEstorno_Receitas
''' and the database through conn, so every method works on whatever those currently hold.
''' </summary>
Public Class dbEstorno_Receitas

    ''' <summary>
    ''' Resets the filter fields and the result grid, and sets the exclusion date back to the
    ''' current moment.
    ''' </summary>
    Public Sub Limpar()
        FrmEstorno_Receitas.TxtDataExclusao.Value = Now
        FrmEstorno_Receitas.CmbContribuinte.SelectedValue = -1
        FrmEstorno_Receitas.CmbSistema.SelectedValue = -1
        FrmEstorno_Receitas.TxtCadastro.Text = ""
        FrmEstorno_Receitas.TxtAno.Text = ""
        FrmEstorno_Receitas.TxtMes.Text = ""
        FrmEstorno_Receitas.TxtParcela.Text = ""
        FrmEstorno_Receitas.TxtCodDivida.Text = ""
        FrmEstorno_Receitas.TxtCodSubDivida.Text = ""
        ' The grid is unbound first because a DataGridView refuses Rows.Clear while it is bound to
        ' a data source. Clearing the rows afterwards removes rows that were added by hand.
        FrmEstorno_Receitas.GridItens.DataSource = Nothing
        FrmEstorno_Receitas.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Copies the key fields of one paid installment, found by nossonumero, into the form. Only
    ''' rows with a payment date match. When nothing matches, Rows(0) throws before any field is
    ''' set, so the result is "Erro" and the form is unchanged. When several rows match, the first
    ''' row returned is used.
    ''' </summary>
    Public Function BuscaNossoNumero(ByVal nossonumero As Integer)
        Try

            Dim dtsetNossoNumero As New DataSet
            Dim dtadpNossoNumero As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and not pagamento is null", conn)
            dtadpNossoNumero.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            dtadpNossoNumero.Fill(dtsetNossoNumero)
            Dim dtrowNossoNumero As DataRow = dtsetNossoNumero.Tables(0).Rows(0)
            ' A null column leaves its field as it was, so a value from an earlier lookup can
            ' remain on screen unless Limpar ran first.
            If Not IsDBNull(dtrowNossoNumero("sistema")) = True Then FrmEstorno_Receitas.CmbSistema.SelectedValue = dtrowNossoNumero("sistema").ToString
            If Not IsDBNull(dtrowNossoNumero("seqsistema")) = True Then FrmEstorno_Receitas.TxtCadastro.Text = dtrowNossoNumero("seqsistema").ToString
            If Not IsDBNull(dtrowNossoNumero("ano")) = True Then FrmEstorno_Receitas.TxtAno.Text = dtrowNossoNumero("ano").ToString
            If Not IsDBNull(dtrowNossoNumero("mes")) = True Then FrmEstorno_Receitas.TxtMes.Text = dtrowNossoNumero("mes").ToString
            If Not IsDBNull(dtrowNossoNumero("parcela")) = True Then FrmEstorno_Receitas.TxtParcela.Text = dtrowNossoNumero("parcela").ToString
            If Not IsDBNull(dtrowNossoNumero("cddivida")) = True Then FrmEstorno_Receitas.TxtCodDivida.Text = dtrowNossoNumero("cddivida").ToString
            If Not IsDBNull(dtrowNossoNumero("cdsubdivida")) = True Then FrmEstorno_Receitas.TxtCodSubDivida.Text = dtrowNossoNumero("cdsubdivida").ToString
            If Not IsDBNull(dtrowNossoNumero("contribuinte")) = True Then FrmEstorno_Receitas.CmbContribuinte.SelectedValue = dtrowNossoNumero("contribuinte")
            ' An empty string signals success, as it does for the other text-returning methods
            ' here.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Fills CmbSistema with every system, shown as code and description and valued by the code;
    ''' for example, code 3 with description X is shown as "3 - X" and has the value 3.
    ''' BuscaNossoNumero and Limpar select entries through this value.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' CAST to varchar(max) keeps the whole description. Load errors are swallowed and the
            ' combo stays unbound.
            Dim dtadpSistemas As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dtsetSistemas As New DataSet
            dtadpSistemas.Fill(dtsetSistemas)
            FrmEstorno_Receitas.CmbSistema.DataSource = dtsetSistemas.Tables(0).DefaultView
            FrmEstorno_Receitas.CmbSistema.DisplayMember = "coluna12"
            FrmEstorno_Receitas.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills CmbContribuinte with the taxpayers that have no exclusion date, sorted by name and
    ''' valued by codigo. A failure is swallowed and the combo keeps its previous contents.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim dtadpContribuinte As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dtsetContribuinte As New DataSet
            dtadpContribuinte.Fill(dtsetContribuinte)
            FrmEstorno_Receitas.CmbContribuinte.DataSource = dtsetContribuinte.Tables(0).DefaultView
            FrmEstorno_Receitas.CmbContribuinte.DisplayMember = "nome"
            FrmEstorno_Receitas.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows either paid installments or DAM payment records in GridItens, depending on dam. Every
    ''' filter arrives as text, and an empty string means "no filter", so only filled fields narrow
    ''' the query.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal dam As String, ByVal id_dam As String)

        ' dam is compared with a Boolean, so it must be text that VB can convert, such as "True"
        ' or "False". This comparison runs outside the Try, so text that cannot be converted
        ' raises the error to the caller.
        If dam = False Then
            Dim dtsetParc As New DataSet
            ' The base set is installments paid in the working year WkExercicio that are not
            ' cancelled and have a paid amount.
            Dim wSql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,pagamento from tb_cadastro_financeiro where year(pagamento) = @exercicio and data_cancelamento is null and not valor_pago is null"

            ' Each condition is appended only when its field is filled, and the parameter block
            ' below adds a parameter under the same condition. A new filter therefore needs both a
            ' clause here and a parameter there, or the query fails for lack of a declared
            ' parameter.
            If contribuinte <> "" Then wSql += " and contribuinte = @contribuinte"
            If sistema <> "" Then wSql += " and sistema = @sistema"
            If cadastro <> "" Then wSql += " and seqsistema = @cadastro"
            If ano <> "" Then wSql += " and ano = @ano"
            If mes <> "" Then wSql += " and mes = @mes"
            If parcela <> "" Then wSql += " and parcela = @parcela"
            If coddivida <> "" Then wSql += " and cddivida = @coddivida"
            If codsubdivida <> "" Then wSql += " and cdsubdivida = @codsubdivida"

            Try
                Dim dtadpParc As New SqlClient.SqlDataAdapter(wSql, conn)
                ' @exercicio is always added because the base query always refers to it.
                dtadpParc.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                ' The text filters are converted to Int or BigInt when the query runs. Non-numeric
                ' text makes Fill fail, and the catch empties the grid and reports the error.
                If contribuinte <> "" Then dtadpParc.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                If sistema <> "" Then dtadpParc.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                If cadastro <> "" Then dtadpParc.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                If ano <> "" Then dtadpParc.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                If mes <> "" Then dtadpParc.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                If parcela <> "" Then dtadpParc.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                If coddivida <> "" Then dtadpParc.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
                If codsubdivida <> "" Then dtadpParc.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
                dtadpParc.Fill(dtsetParc)

                ' Columns are cleared before binding so the grid builds its columns from this
                ' table alone, replacing any left by a DAM query. The indexes 0 to 11 below follow
                ' the column order of the SELECT, so reordering that list would put the headers on
                ' the wrong data.
                With FrmEstorno_Receitas.GridItens
                    .Columns.Clear()
                    .DataSource = dtsetParc.Tables(0)
                    .Columns(0).Width = 70 : .Columns(0).HeaderText = "Contribuinte"
                    .Columns(1).Width = 47 : .Columns(1).HeaderText = "Sistema"
                    .Columns(2).Width = 85 : .Columns(2).HeaderText = "Cadastro/Guia"
                    .Columns(3).Width = 40 : .Columns(3).HeaderText = "Ano"
                    .Columns(4).Width = 35 : .Columns(4).HeaderText = "Mês"
                    .Columns(5).Width = 50 : .Columns(5).HeaderText = "Parcela"
                    .Columns(6).Width = 45 : .Columns(6).HeaderText = "Dívida"
                    .Columns(7).Width = 65 : .Columns(7).HeaderText = "Sub-Dívida"
                    .Columns(8).Width = 75 : .Columns(8).HeaderText = "Valor"
                    .Columns(9).Width = 75 : .Columns(9).HeaderText = "Vencimento"
                    .Columns(10).Width = 83 : .Columns(10).HeaderText = "Valor Pago"
                    .Columns(11).Width = 78 : .Columns(11).HeaderText = "Pagamento"
                End With

                For Each Item As DataRow In dtsetParc.Tables(0).Rows
                    Dim Linha As New DataGridViewRow
                    Dim celuladivida_ativa2 As New DataGridViewTextBoxCell
                    celuladivida_ativa2.Value = Item("contribuinte").ToString
                    Linha.Cells.Add(celuladivida_ativa2)
                    Dim celuladivida_ativa3 As New DataGridViewTextBoxCell
                    celuladivida_ativa3.Value = Item("sistema").ToString
                    Linha.Cells.Add(celuladivida_ativa3)
                    Dim celuladivida_ativa4 As New DataGridViewTextBoxCell
                    celuladivida_ativa4.Value = Item("seqsistema").ToString
                    Linha.Cells.Add(celuladivida_ativa4)
                    Dim celuladivida_ativa5 As New DataGridViewTextBoxCell
                    celuladivida_ativa5.Value = Item("ano").ToString
                    Linha.Cells.Add(celuladivida_ativa5)
                    Dim celuladivida_ativa6 As New DataGridViewTextBoxCell
                    celuladivida_ativa6.Value = Item("mes").ToString
                    Linha.Cells.Add(celuladivida_ativa6)
                    Dim celuladivida_ativa7 As New DataGridViewTextBoxCell
                    celuladivida_ativa7.Value = Item("parcela").ToString
                    Linha.Cells.Add(celuladivida_ativa7)
                    Dim celuladivida_ativa9 As New DataGridViewTextBoxCell
                    celuladivida_ativa9.Value = Item("cddivida").ToString
                    Linha.Cells.Add(celuladivida_ativa9)
                    Dim celuladivida_ativa8 As New DataGridViewTextBoxCell
                    celuladivida_ativa8.Value = Item("cdsubdivida").ToString
                    Linha.Cells.Add(celuladivida_ativa8)
                    Dim celuladivida_ativa10 As New DataGridViewTextBoxCell
                    celuladivida_ativa10.Value = Item("valor").ToString
                    Linha.Cells.Add(celuladivida_ativa10)
                    Dim celuladivida_ativa12 As New DataGridViewTextBoxCell
                    celuladivida_ativa12.Value = Item("vencimento").ToString
                    Linha.Cells.Add(celuladivida_ativa12)
                    Dim celuladivida_ativa13 As New DataGridViewTextBoxCell
                    celuladivida_ativa13.Value = Item("valor_pago").ToString
                    Linha.Cells.Add(celuladivida_ativa13)
                    Dim celuladivida_ativa11 As New DataGridViewTextBoxCell
                    celuladivida_ativa11.Value = Item("pagamento").ToString
                    Linha.Cells.Add(celuladivida_ativa11)
                Next
            Catch ex As Exception
                ' On failure the grid is unbound, so the previous result is not left on screen
                ' next to the error message.
                FrmEstorno_Receitas.GridItens.DataSource = Nothing
                MsgBox("Erro na Consulta - Verifique os filtros informados!")
            End Try
        Else

            Dim dtsetDAM As New DataSet
            ' The unqualified data_exclusao can only mean the tb_dam_baixa column, the one
            ' GravarExtornoBaixaDam stamps, so payment records that were already reversed drop out
            ' of this list.
            Dim wSqlDAM As String = "Select tb_dam_baixa.id,tb_dam_baixa.id_dam,tb_dam_baixa.data_pagamento,tb_dam_baixa.data_credito,tb_dam_baixa.valor_pago from tb_dam_baixa inner join tb_dam on tb_dam_baixa.id_dam = tb_dam.id where data_exclusao is null"

            ' Only id_dam and contribuinte filter this branch; the other filter fields are
            ' ignored. The taxpayer is matched on tb_dam, the joined DAM row, because tb_dam_baixa
            ' is not filtered by taxpayer here.
            If id_dam <> "" Then wSqlDAM += " and id_dam = @id_dam"
            If contribuinte <> "" Then wSqlDAM += " and tb_dam.contribuinte = @contribuinte"    '#468
            wSqlDAM += " order by id_dam"
            Try
                Dim dtadpDAM As New SqlClient.SqlDataAdapter(wSqlDAM, conn)

                If id_dam <> "" Then dtadpDAM.SelectCommand.Parameters.Add("@id_dam", SqlDbType.Int).Value = id_dam
                If contribuinte <> "" Then dtadpDAM.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte    '#468
                dtadpDAM.Fill(dtsetDAM)
                With FrmEstorno_Receitas.GridItens
                    .Columns.Clear()
                    .DataSource = dtsetDAM.Tables(0)
                    ' The five headers follow the SELECT order: record id, DAM number, payment
                    ' date, credit date and amount paid.
                    .Columns(0).Width = 100 : .Columns(0).HeaderText = "ID"
                    .Columns(1).Width = 150 : .Columns(1).HeaderText = "DAM N.º"
                    .Columns(2).Width = 150 : .Columns(2).HeaderText = "Data de Pagamento"
                    .Columns(3).Width = 150 : .Columns(3).HeaderText = "Data do Crédito"
                    .Columns(4).Width = 150 : .Columns(4).HeaderText = "Valor Pago"
                    .Rows.Clear()
                End With
                For Each Item As DataRow In dtsetDAM.Tables(0).Rows
                    Dim Linha As New DataGridViewRow
                    Dim cellID As New DataGridViewTextBoxCell
                    cellID.Value = Item("id").ToString
                    Linha.Cells.Add(cellID)
                    Dim cellDam As New DataGridViewTextBoxCell
                    cellDam.Value = Item("id_dam").ToString
                    Linha.Cells.Add(cellDam)
                    Dim cellData As New DataGridViewTextBoxCell
                    cellData.Value = Item("data_pagamento").ToString
                    Linha.Cells.Add(cellData)
                    Dim cellDataCred As New DataGridViewTextBoxCell
                    cellDataCred.Value = Item("data_credito").ToString
                    Linha.Cells.Add(cellDataCred)
                    Dim cellValor As New DataGridViewTextBoxCell
                    cellValor.Value = Item("valor_pago").ToString
                    Linha.Cells.Add(cellValor)
                    FrmEstorno_Receitas.GridItens.Rows.Add(Linha)
                Next

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reverses one paid installment, identified by its eight key fields. The steps run in this
    ''' order: reread the stored row, archive it in tb_extorno_baixa, write the reversal header and
    ''' the detail copies, clear the payment columns, and, when parcela is 0, clear pagamento on the
    ''' later installments. Returns "" on success and "Erro" otherwise.
    ''' </summary>
    Public Function GravarExtornoBaixa(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal dt_exclusao As Date, ByVal valor As Decimal, ByVal valor_pago As Decimal, ByVal dt_pagamento As Date)

        Try
            Dim id_receitas As Integer = 0
            Dim saida As String = ""
            Dim dtsetmov As New DataSet
            Dim dtcommov As New SqlClient.SqlCommand("", conn)

            ' The row is reread from the database so that the archive holds the stored values.
            ' When no row matches, Rows(0) throws and the call returns "Erro" before anything is
            ' written.
            Dim dtadpdtset As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            dtadpdtset.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            dtadpdtset.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtadpdtset.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dtadpdtset.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dtadpdtset.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dtadpdtset.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dtadpdtset.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dtadpdtset.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            dtadpdtset.Fill(dtsetmov)

            Dim dtrow As DataRow = dtsetmov.Tables(0).Rows(0)

            dtcommov.CommandText = "insert into tb_extorno_baixa (contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,vencimento,pagamento,id_banco_baixa,id_usuario_baixa,tipo_baixa,dt_exclusao,id_usuario_exclusao) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@vencimento,@pagamento,@id_banco_baixa,@id_usuario_baixa,@tipo_baixa,@dt_exclusao,@id_usuario_exclusao)"
            ' Values are passed as text and converted by SqlClient to the declared types when the
            ' command runs. A null column turns into "", which cannot convert to Int, Decimal or
            ' Date. The whole call then ends in "Erro" before anything is written, so only the
            ' bank, user and type of the original write-off may be null.
            dtcommov.Parameters.Add("@contribuinte", SqlDbType.Int).Value = dtrow("contribuinte").ToString
            dtcommov.Parameters.Add("@sistema", SqlDbType.Int).Value = dtrow("sistema").ToString
            dtcommov.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = dtrow("seqsistema").ToString
            dtcommov.Parameters.Add("@ano", SqlDbType.Int).Value = dtrow("ano").ToString
            dtcommov.Parameters.Add("@mes", SqlDbType.Int).Value = dtrow("mes").ToString
            dtcommov.Parameters.Add("@parcela", SqlDbType.Int).Value = dtrow("parcela").ToString
            dtcommov.Parameters.Add("@cddivida", SqlDbType.Int).Value = dtrow("cddivida").ToString
            dtcommov.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = dtrow("cdsubdivida").ToString
            dtcommov.Parameters.Add("@valor", SqlDbType.Decimal).Value = dtrow("valor").ToString
            dtcommov.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = dtrow("valor_pago").ToString
            dtcommov.Parameters.Add("@vencimento", SqlDbType.Date).Value = dtrow("vencimento").ToString
            dtcommov.Parameters.Add("@pagamento", SqlDbType.Date).Value = dtrow("pagamento").ToString
            ' The raw column value is passed here, so a null bank is stored as NULL. The two
            ' fields that follow store 0 instead when they are null.
            dtcommov.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = dtrow("id_banco_baixa")
            If Not IsDBNull(dtrow("id_usuario_baixa")) Then
                dtcommov.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = dtrow("id_usuario_baixa").ToString
            Else
                dtcommov.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = 0
            End If

            If Not IsDBNull(dtrow("tipo_baixa")) Then
                dtcommov.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = dtrow("tipo_baixa").ToString
            Else
                dtcommov.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = 0
            End If

            dtcommov.Parameters.Add("@dt_exclusao", SqlDbType.Date).Value = dt_exclusao
            dtcommov.Parameters.Add("@id_usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            dtcommov.Connection = conn

            ' Fill above opened and closed conn by itself when it was closed, so the connection is
            ' opened here for the insert.
            If conn.State = ConnectionState.Closed Then conn.Open()
            dtcommov.ExecuteNonQuery()

            ' The header takes contribuinte, valor, valor_pago and dt_pagamento from the caller,
            ' not from the reread row. A result of 0 (the insert failed) or -99 (the id could not
            ' be read) skips the detail copy and leads to "Erro".
            id_receitas = GravarEstorno(dt_exclusao, "Baixa", contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, valor_pago, dt_pagamento)

            ' By this point the tb_extorno_baixa row is already committed. Any failure from here
            ' on returns "Erro" with that archive row kept and, until the updates below run, the
            ' payment still in place.
            If id_receitas > 0 Then
                ' .Date drops the time of day from the exclusion date before it is stored with the
                ' detail copies.
                saida = GravarEstornoDetalhes(id_receitas, dt_exclusao.Date, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            Else
                saida = "Erro"
            End If

            ' Payment columns are cleared only after the detail copy succeeded, so
            ' tb_estorno_receitas_seq keeps the values as they stood before clearing.
            If saida = "" Then


                Dim dtcom As New SqlClient.SqlCommand("", conn)
                Dim dtsequencial As New SqlClient.SqlCommand("", conn)


                ' Clears every payment-related column of the installment but keeps valor and
                ' vencimento. After this update the row no longer matches ConsultaDivida, which
                ' needs valor_pago, or BuscaNossoNumero, which needs pagamento.
                dtcom.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                dtcom.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                dtcom.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                dtcom.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                dtcom.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                dtcom.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                dtcom.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                dtcom.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                dtcom.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                ' GravarEstornoDetalhes closed conn, so the connection is reopened here, and the
                ' next update reuses it while it is still open.
                If conn.State = ConnectionState.Closed Then conn.Open()
                dtcom.Connection = conn
                dtcom.ExecuteNonQuery()

                ' Clears the same installment in tb_cadastro_financeiro_seq, matched without
                ' contribuinte and only on rows that are not cancelled. Cancelled rows keep their
                ' payment data, even though GravarEstornoDetalhes copied them as well.
                dtsequencial.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
                dtsequencial.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                dtsequencial.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                dtsequencial.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                dtsequencial.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                dtsequencial.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                dtsequencial.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                dtsequencial.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                dtsequencial.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                dtsequencial.Connection = conn
                dtsequencial.ExecuteNonQuery()
                ' conn is closed here; GravaPagamentoParcelas opens it again as needed.
                conn.Close()

                'Necessário para gravar ultimo pagamento em tb_cadastro_financeiro
                If parcela = 0 Then
                    ' saida now holds this call's result, so a failure here makes the whole
                    ' reversal report "Erro" even though the installment was already cleared.
                    saida = GravaPagamentoParcelas(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
                End If
            End If

            Return saida

        Catch ex As Exception
            ' Any exception in the steps above ends here. Whatever was written before it stays,
            ' because each command committed on its own.
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Reverses one DAM payment record, where id is its tb_dam_baixa row and dam is the DAM number.
    ''' It writes one header for the whole DAM. Then, for each detail installment, it copies the
    ''' installment's seq rows and clears its payment. Last, it stamps the payment record as
    ''' excluded. Unlike GravarExtornoBaixa, it writes no tb_extorno_baixa row and does not call
    ''' GravaPagamentoParcelas.
    ''' </summary>
    Public Function GravarExtornoBaixaDam(ByVal id As Double, ByVal dam As Double, ByVal data_exclusao As Date, ByVal valor_pago As Decimal, ByVal pagamento As Date)
        Try
            Dim id_receitas As Integer = 0
            Dim saida As String = ""

            ' The header stores the DAM number in seqsistema, parcela 1 and zeros in the other key
            ' fields, and it uses valor_pago for both amounts. For example, DAM 1050 paid with
            ' 80.00 gives a "DAM" header with seqsistema 1050, valor 80.00 and valor_pago 80.00.
            id_receitas = GravarEstorno(data_exclusao, "DAM", 0, 0, dam, 0, 0, 1, 0, 0, valor_pago, valor_pago, pagamento)
            ' The test <= 0 catches both 0 from a failed insert and -99 from a failed identity
            ' read.
            If id_receitas <= 0 Then
                conn.Close()
                Return "Erro"
            End If

            Dim dtsetmov As New DataSet
            Dim dtcommov As New SqlClient.SqlCommand("", conn)

            ' Detail rows are matched where id equals the DAM number. With no rows the loop is
            ' skipped, and only the header and the exclusion stamp are written.
            Dim dtadpdtset As New SqlClient.SqlDataAdapter("Select * from tb_dam_detalhes where id=@id", conn)
            dtadpdtset.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = dam
            dtadpdtset.Fill(dtsetmov)

            For Each Item As DataRow In dtsetmov.Tables(0).Rows

                ' saida is overwritten on every item. A failed copy is reported through MsgBox and
                ' stops the reversal before that item's payment is cleared.
                If id_receitas > 0 Then
                    ' The item values go in as text and are converted to the Integer and Double
                    ' parameters at the call. A null column becomes "", that conversion throws,
                    ' and the outer catch returns "Erro".
                    saida = GravarEstornoDetalhes(id_receitas, data_exclusao.Date, Item("sistema").ToString, Item("seqsistema").ToString, Item("ano").ToString, Item("mes").ToString, Item("parcela").ToString, Item("cddivida").ToString, Item("cdsubdivida").ToString)
                End If

                If saida <> "" Then
                    MsgBox("Erro na Gravação - Detalhes Estorno - Contate o Suporte Técnico!")
                    conn.Close()
                    Return "Erro"
                End If

                ' Clears the installment in the main table using all eight key fields from the
                ' detail row, the same update that GravarExtornoBaixa makes.
                Dim dtcom As New SqlClient.SqlCommand("", conn)
                dtcom.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
                dtcom.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Item("contribuinte").ToString
                dtcom.Parameters.Add("@sistema", SqlDbType.Int).Value = Item("sistema").ToString
                dtcom.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = Item("seqsistema").ToString
                dtcom.Parameters.Add("@ano", SqlDbType.Int).Value = Item("ano").ToString
                dtcom.Parameters.Add("@mes", SqlDbType.Int).Value = Item("mes").ToString
                dtcom.Parameters.Add("@parcela", SqlDbType.Int).Value = Item("parcela").ToString
                dtcom.Parameters.Add("@cddivida", SqlDbType.Int).Value = Item("cddivida").ToString
                dtcom.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = Item("cdsubdivida").ToString
                dtcom.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                dtcom.ExecuteNonQuery()
                ' Each update opens and closes conn on its own, so each item's changes commit
                ' before the next item starts. A failure midway leaves the earlier items already
                ' cleared while the DAM record is not yet stamped.
                conn.Close()

                Dim dtsequencial As New SqlClient.SqlCommand("", conn)
                ' As in GravarExtornoBaixa, the seq rows are matched without contribuinte and only
                ' where they are not cancelled.
                dtsequencial.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"
                dtsequencial.Parameters.Add("@sistema", SqlDbType.Int).Value = Item("sistema").ToString
                dtsequencial.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = Item("seqsistema").ToString
                dtsequencial.Parameters.Add("@ano", SqlDbType.Int).Value = Item("ano").ToString
                dtsequencial.Parameters.Add("@mes", SqlDbType.Int).Value = Item("mes").ToString
                dtsequencial.Parameters.Add("@parcela", SqlDbType.Int).Value = Item("parcela").ToString
                dtsequencial.Parameters.Add("@cddivida", SqlDbType.Int).Value = Item("cddivida").ToString
                dtsequencial.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = Item("cdsubdivida").ToString
                dtsequencial.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                dtsequencial.ExecuteNonQuery()
                conn.Close()


            Next


            ' Runs only after every item went through. Stamping data_exclusao removes the record
            ' from ConsultaDivida's DAM list. data_exclusao holds the chosen date, and
            ' log_data_exclusao holds the moment the stamp was made.
            dtcommov.CommandText = "update tb_dam_baixa set data_exclusao=@data_exclusao,log_data_exclusao=@log_data_exclusao,usuario_exclusao=@usuario_exclusao where id = @id"
            dtcommov.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            dtcommov.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            dtcommov.Parameters.Add("@log_data_exclusao", SqlDbType.DateTime).Value = Now
            dtcommov.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            dtcommov.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            dtcommov.ExecuteNonQuery()


            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Clears pagamento on every later installment (parcela greater than the given one) of the same
    ''' system, record, year, debt and sub-debt, first in tb_cadastro_financeiro_seq and then in
    ''' tb_cadastro_financeiro. mes is not part of the match, and only pagamento changes. For
    ''' example, a call with parcela 0 removes the payment date from installments 1, 2 and 3 of that
    ''' debt.
    ''' </summary>
    Public Function GravaPagamentoParcelas(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Try
            Dim dtsequencial2 As New SqlClient.SqlCommand("", conn)
            Dim dtcom As New SqlClient.SqlCommand("", conn)
            dtsequencial2.CommandText = "update tb_cadastro_financeiro_seq set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            dtsequencial2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtsequencial2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dtsequencial2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dtsequencial2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dtsequencial2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dtsequencial2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            ' conn is opened and closed around each update, so the seq table is committed before
            ' the main table is touched.
            If conn.State = ConnectionState.Closed Then conn.Open()
            dtsequencial2.ExecuteNonQuery()

            conn.Close()

            dtsequencial2 = Nothing

            dtcom.CommandText = "update tb_cadastro_financeiro set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            dtcom.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtcom.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dtcom.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dtcom.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dtcom.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dtcom.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            If conn.State = ConnectionState.Closed Then conn.Open()
            dtcom.ExecuteNonQuery()
            conn.Close()

            dtsequencial2 = Nothing


            Return ""

        Catch ex As Exception
            ' If the second update fails, the first one has already been committed.
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Inserts one header row into tb_estorno_receitas, stamped with WkCodigoMovimento,
    ''' WkCodUsuario and the current time, and returns its new id. It returns 0 when nothing was
    ''' inserted or an exception occurred, and -99 when the id could not be read.
    ''' </summary>
    Public Function GravarEstorno(ByVal data_estorno As Date, ByVal tipo As String, ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal, ByVal valor_pago As Decimal, ByVal dt_pagamento As Date)

        Dim dtcom As New SqlClient.SqlCommand("", conn)
        Dim id_original As Integer = 0
        Try
            dtcom.CommandText = "INSERT INTO tb_estorno_receitas(cod_movimento,data_estorno,usuario,data,tipo,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,dt_pagamento) values (@cod_movimento,@data_estorno,@usuario,@data,@tipo,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@dt_pagamento)"
            dtcom.Parameters.Add("@cod_movimento", SqlDbType.Int).Value = WkCodigoMovimento
            dtcom.Parameters.Add("@data_estorno", SqlDbType.Date).Value = data_estorno
            dtcom.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            dtcom.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            ' tipo is sent as VarChar(10); the callers here pass "Baixa" or "DAM".
            dtcom.Parameters.Add("@tipo", SqlDbType.VarChar, 10).Value = tipo
            dtcom.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            dtcom.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtcom.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dtcom.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dtcom.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dtcom.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dtcom.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dtcom.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            dtcom.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            dtcom.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            dtcom.Parameters.Add("@dt_pagamento", SqlDbType.Date).Value = dt_pagamento
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' ExecuteNonQuery returns the number of affected rows, 1 after a successful insert,
            ' and only then is the id read.
            id_original = dtcom.ExecuteNonQuery

            If id_original > 0 Then
                ' fIdentity must run before conn.Close. @@IDENTITY belongs to the connection
                ' session, so it is read on the still-open session that ran the insert. It holds
                ' the last identity made there, including any made by triggers.
                id_original = fIdentity()
            End If
            conn.Close()
            Return id_original

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function fIdentity() As Integer
        Try
            Dim dtsetIdentity As New DataSet
            Dim dtadpIdentity As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            dtadpIdentity.Fill(dtsetIdentity)
            Return Integer.Parse(dtsetIdentity.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try

    End Function

    ''' <summary>
    ''' Copies all tb_cadastro_financeiro_seq rows of one installment, cancelled rows included, into
    ''' tb_estorno_receitas_seq under id_estorno. An INSERT ... SELECT that matches no rows inserts
    ''' nothing and still returns "", so an installment without seq rows is reversed with no detail
    ''' copy.
    ''' </summary>
    Public Function GravarEstornoDetalhes(ByVal id_estorno As Integer, ByVal data_estorno As Date, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim dtcom As New SqlClient.SqlCommand("", conn)

        Try

            ' The two column lists are positional: each target column takes the source column in
            ' the same place, so both lists must change together.
            dtcom.CommandText = "INSERT INTO tb_estorno_receitas_seq(id_estorno,data_estorno,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,pagamento,valor,valor_pago,valor_desconto,valor_correcao,valor_multa,valor_juros,valor_outros,correcao_parcelamento,multa_parcelamento,juros_parcelamento,data_cancelamento,codigo_isencao_cancelamento,valor_acrescimo,cod_divida,tp_par,desconto_parcelamento)select @id_estorno,@data_estorno, sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,tributo,vencimento,pagamento,valor,valor_pago,valor_desconto,valor_correcao,valor_multa,valor_juros,valor_outros,correcao_parcelamento,multa_parcelamento,juros_parcelamento,data_cancelamento,codigo_isencao_cancelamento,valor_acrescimo,cod_divida,tp_par,desconto_parcelamento from tb_cadastro_financeiro_seq where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            dtcom.Parameters.Add("@id_estorno", SqlDbType.Int).Value = id_estorno
            dtcom.Parameters.Add("@data_estorno", SqlDbType.Date).Value = data_estorno
            dtcom.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            dtcom.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            dtcom.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            dtcom.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            dtcom.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            dtcom.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            dtcom.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Opens conn only if it is closed and closes it after the insert, which is why the
            ' callers reopen it before their next command.
            If conn.State = ConnectionState.Closed Then conn.Open()
            dtcom.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


End Class
