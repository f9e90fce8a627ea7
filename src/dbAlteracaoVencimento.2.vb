''' <summary>
''' Changes the due dates of unpaid financial entries and logs each change. AlimentaSistema fills
''' the system combo, and AlimentaTributos lists the unpaid rows that match the filters in
''' DataGridDetalhes as eleven cells per row. The last cell is left blank so the user can type the
''' new due date into it. Alterar then walks the grid, and for each row with a new date it calls
''' GravarALteracao to log the change, then AlteraFinanceiro to update two tables. All of them share
''' the form's default instance, the connection conn and WkCodUsuario. The cell order built in
''' AlimentaTributos must match the indexes that Alterar reads.
''' </summary>
Public Class dbAlteracaoVencimento
    ''' <summary>
    ''' Clears only the filter fields. DataGridDetalhes keeps its rows until the next search.
    ''' </summary>
    Public Sub Limpar()
        With FrmAlteracaoVencimento
            .CmbSistema.SelectedValue = -1
            .TxtSeqSistema.Text = ""
            .TxtAno.Text = ""
            .TxtMes.Text = ""
            .TxtParcela.Text = ""
            .TxTCdDivida.Text = ""
            .TxtSubDivida.Text = ""
        End With
    End Sub
    Public Sub AlimentaSistema()
        Try
            ' A cast to varchar(max) keeps the whole description in the combo text.
            Dim td As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12 " & _
                                               "  FROM tb_sistemas order by codigo", conn)
            Dim dataSet As DataSet = New DataSet()
            td.Fill(dataSet)
            With FrmAlteracaoVencimento
                ' The combo shows text such as "3 - description" while SelectedValue returns the
                ' bare codigo, e.g. 3.
                .CmbSistema.DataSource = dataSet.Tables(0).DefaultView
                .CmbSistema.DisplayMember = "coluna12"
                .CmbSistema.ValueMember = "codigo"
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub AlimentaTributos(sistema As String, seqsistema As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String)
        Dim dataSet As DataSet = New DataSet()
        ' Clearing the grid first makes a repeated search replace the previous result instead of
        ' appending to it.
        FrmAlteracaoVencimento.DataGridDetalhes.Rows.Clear()

        Dim query As String
        query = "Select * from tb_cadastro_financeiro where pagamento is null"
        If sistema <> "" Then query = query & " and sistema=@sistema"
        If seqsistema <> "" Then query = query & " and seqsistema=@seqsistema"
        If ano <> "" Then query = query & " and ano=@ano"
        If mes <> "" Then query = query & " and mes=@mes"
        If parcela <> "" Then query = query & " and parcela=@parcela"
        If cddivida <> "" Then query = query & " and cddivida=@cddivida"
        If cdsubdivida <> "" Then query = query & " and cdsubdivida=@cdsubdivida"

        ' Parameters are added under the same conditions as their clauses, so every @name in the
        ' query has exactly one parameter. The string values are converted to the declared numeric
        ' types when Fill runs. Text that is not a number fails there, and this method has no Try,
        ' so the error reaches the caller.
        Dim td As New SqlClient.SqlDataAdapter(query, conn)

        If sistema <> "" Then td.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        If seqsistema <> "" Then td.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        If ano <> "" Then td.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        If mes <> "" Then td.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        If parcela <> "" Then td.SelectCommand.Parameters.Add("@parcela", SqlDbType.BigInt).Value = parcela
        If cddivida <> "" Then td.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        If cdsubdivida <> "" Then td.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        td.Fill(dataSet)

        ' Rows are built cell by cell in a fixed order: contributor, name, system, sequence, year,
        ' month, installment, debt, sub-debt, due date and new date, at indexes 0 to 10.
        For Each dr As DataRow In dataSet.Tables(0).Rows
            Dim row As New DataGridViewRow()
            Dim colunadataGridView0 As New DataGridViewTextBoxCell()
            colunadataGridView0.Value = dr("contribuinte").ToString
            row.Cells.Add(colunadataGridView0)

            Dim colunadataGridView27 As New DataGridViewTextBoxCell()
            ' Runs one lookup query per listed row. A missing contributor shows as "Erro" instead
            ' of stopping the list.
            colunadataGridView27.Value = BuscaNomeContribuinte(dr("contribuinte"))
            row.Cells.Add(colunadataGridView27)

            Dim colunadataGridView1 As New DataGridViewTextBoxCell()
            colunadataGridView1.Value = dr("sistema").ToString
            row.Cells.Add(colunadataGridView1)

            Dim colunadataGridView2 As New DataGridViewTextBoxCell()
            colunadataGridView2.Value = dr("seqsistema").ToString
            row.Cells.Add(colunadataGridView2)

            Dim colunadataGridView3 As New DataGridViewTextBoxCell()
            colunadataGridView3.Value = dr("ano").ToString
            row.Cells.Add(colunadataGridView3)

            Dim colunadataGridView34 As New DataGridViewTextBoxCell()
            colunadataGridView34.Value = dr("mes").ToString
            row.Cells.Add(colunadataGridView34)

            Dim colunadataGridView4 As New DataGridViewTextBoxCell()
            colunadataGridView4.Value = dr("parcela").ToString
            row.Cells.Add(colunadataGridView4)

            Dim colunadataGridView5 As New DataGridViewTextBoxCell()
            colunadataGridView5.Value = dr("cddivida").ToString
            row.Cells.Add(colunadataGridView5)

            Dim colunadataGridView6 As New DataGridViewTextBoxCell()
            colunadataGridView6.Value = dr("cdsubdivida").ToString
            row.Cells.Add(colunadataGridView6)

            Dim colunadataGridView7 As New DataGridViewTextBoxCell()
            ' Keeps the first ten characters of the date's text, which with a ten-character date
            ' format drops the time part.
            colunadataGridView7.Value = Mid(dr("vencimento").ToString, 1, 10)
            row.Cells.Add(colunadataGridView7)

            Dim colunadataGridView8 As New DataGridViewTextBoxCell()
            ' Index 10 starts empty. Alterar processes only rows where the user has filled it in.
            colunadataGridView8.Value = ""
            row.Cells.Add(colunadataGridView8)

            FrmAlteracaoVencimento.DataGridDetalhes.Rows.Add(row)

        Next
    End Sub
    ''' <summary>
    ''' Returns the contributor's name, or "" when nome is null. Any failure returns "Erro",
    ''' including a code with no row, which makes Rows(0) throw.
    ''' </summary>
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim Nome As String = ""
            Dim dr As DataRow
            Dim da As SqlClient.SqlDataAdapter

            Dim dataSet As DataSet = New DataSet()
            da = New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(dataSet)
            dr = dataSet.Tables(0).Rows(0)
            If Not IsDBNull(dr("nome")) Then
                Nome = dr("nome").ToString
            End If
            Return Nome

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns "" on success. A row whose cells cannot be converted, for example non-date text in
    ''' cell 10, stops the loop and returns "Erro", and the rows before it stay changed.
    ''' GravarALteracao and AlteraFinanceiro show their own errors and return normally, so their
    ''' failures do not reach this Catch.
    ''' </summary>
    Public Function Alterar()
        Try
            For i As Integer = 0 To FrmAlteracaoVencimento.DataGridDetalhes.RowCount - 1
                With FrmAlteracaoVencimento
                    ' An untouched cell compares equal to "", so only rows with text typed in the
                    ' new-date column are written.
                    If .DataGridDetalhes.Rows(i).Cells(10).Value <> "" Then
                        Dim Contribuinte As Double = .DataGridDetalhes.Rows(i).Cells(0).Value
                        Dim Sistema As Integer = .DataGridDetalhes.Rows(i).Cells(2).Value
                        Dim SeqSistema As Double = .DataGridDetalhes.Rows(i).Cells(3).Value
                        Dim Ano As Integer = .DataGridDetalhes.Rows(i).Cells(4).Value
                        Dim Mes As Integer = .DataGridDetalhes.Rows(i).Cells(5).Value
                        Dim Parcela As Integer = .DataGridDetalhes.Rows(i).Cells(6).Value
                        Dim CdDivida As Integer = .DataGridDetalhes.Rows(i).Cells(7).Value
                        Dim CdSubDivida As Integer = .DataGridDetalhes.Rows(i).Cells(8).Value
                        ' The due-date text from cell 9 and the new date from cell 10 are
                        ' converted to DateTime using the current culture's date format.
                        Dim Vencimento As DateTime = .DataGridDetalhes.Rows(i).Cells(9).Value
                        Dim Novo_Vencimento As DateTime = .DataGridDetalhes.Rows(i).Cells(10).Value


                        ' The log row is written before the update. Because each method swallows
                        ' its own errors, a failed update can still leave a log entry behind.
                        GravarALteracao(Contribuinte, Sistema, SeqSistema, Ano, Mes, Parcela, _
                                       CdDivida, CdSubDivida, Vencimento, Novo_Vencimento)

                        AlteraFinanceiro(Contribuinte, Sistema, SeqSistema, Ano, Mes, Parcela, _
                                       CdDivida, CdSubDivida, Novo_Vencimento)
                    End If
                End With
            Next
            Return ""
        Catch
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Both due dates are sent as SqlDbType.Date, so any time part is dropped. The Finally block
    ''' leaves conn closed whether or not the insert succeeds, which lets AlteraFinanceiro open it
    ''' next.
    ''' </summary>
    Public Sub GravarALteracao(contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, vencimento As DateTime, novo_vencimento As DateTime)
        Try
            Dim Comando As SqlClient.SqlCommand
            Comando = New SqlClient.SqlCommand("Insert into tb_alteracoes_vencimento (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, novo_vencimento, data_alteracao, usuario) values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @vencimento, @novo_vencimento, @data_alteracao, @usuario)", conn)
            Comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            Comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            Comando.Parameters.Add("@novo_vencimento", SqlDbType.Date).Value = novo_vencimento
            Comando.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = Now
            Comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then conn.Open()
            Comando.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Calls conn.Open without checking its state, so conn must be closed on entry. That holds
    ''' after GravarALteracao's Finally block. The first update matches the full key, including
    ''' contributor.
    ''' </summary>
    Public Sub AlteraFinanceiro(contribuinte As Double, sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, novo_vencimento As DateTime)
        Try
            Dim Comando As SqlClient.SqlCommand
            Comando = New SqlClient.SqlCommand("", conn)
            Comando.CommandText = "update tb_cadastro_financeiro set vencimento=@novo_vencimento where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            Comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Comando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Comando.Parameters.Add("@novo_vencimento", SqlDbType.Date).Value = novo_vencimento
            conn.Open()
            Comando.ExecuteNonQuery()
            Comando = Nothing
            conn.Close()

            ' The second update matches the same key without contributor. If the first update
            ' succeeds and this one fails, only the first table holds the new date, and the error
            ' is only shown.
            Dim Comando2 As SqlClient.SqlCommand
            Comando2 = New SqlClient.SqlCommand("", conn)
            Comando2.CommandText = "update tb_cadastro_financeiro_seq set vencimento=@novo_vencimento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            Comando2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Comando2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Comando2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Comando2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Comando2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Comando2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Comando2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Comando2.Parameters.Add("@novo_vencimento", SqlDbType.Date).Value = novo_vencimento
            conn.Open()
            Comando2.ExecuteNonQuery()
            Comando2 = Nothing
            conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
