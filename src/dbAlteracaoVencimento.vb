''' <summary>
''' Backs the due-date screen. AlimentaTributos loads unpaid installments into DataGridDetalhes with
''' an empty last column for the new date. Alterar then reads back the rows where that column was
''' filled, logs each change and rewrites the due date in two tables.
''' </summary>
Public Class dbAlteracaoVencimento
    ''' <summary>
    ''' With every filter box empty, AlimentaTributos adds no condition beyond pagamento is null.
    ''' </summary>
    Sub Limpar()
        FrmAlteracaoVencimento.CmbSistema.SelectedValue = -1
        FrmAlteracaoVencimento.TxtSeqSistema.Text = ""
        FrmAlteracaoVencimento.TxtAno.Text = ""
        FrmAlteracaoVencimento.TxtMes.Text = ""
        FrmAlteracaoVencimento.TxtParcela.Text = ""
        FrmAlteracaoVencimento.TxTCdDivida.Text = ""
        FrmAlteracaoVencimento.TxtSubDivida.Text = ""
    End Sub
    Sub AlimentaSistema()
        Try
            ' The label is "codigo - descricao", so code 3 with description ABC shows "3 - ABC". A
            ' varchar(max) cast keeps the whole descricao.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmAlteracaoVencimento
                .CmbSistema.DataSource = ds.Tables(0).DefaultView
                .CmbSistema.DisplayMember = "coluna12"
                .CmbSistema.ValueMember = "codigo"
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub AlimentaTributos(ByVal sistema As String, ByVal seqsistema As String,
                         ByVal ano As String, ByVal mes As String,
                         ByVal parcela As String, ByVal cddivida As String,
                         ByVal cdsubdivida As String)
        Dim DsFinanceiro As New DataSet
        ' Clearing the grid first makes each search replace the rows instead of appending to them.
        FrmAlteracaoVencimento.DataGridDetalhes.Rows.Clear()
        Dim comando As String
        comando = "Select * from tb_cadastro_financeiro where pagamento is null"

        If sistema <> "" Then comando &= " and sistema=@sistema"
        If seqsistema <> "" Then comando &= " and seqsistema=@seqsistema"
        If ano <> "" Then comando &= " and ano=@ano"
        If mes <> "" Then comando &= " and mes=@mes"
        If parcela <> "" Then comando &= " and parcela=@parcela"
        If cddivida <> "" Then comando &= " and cddivida=@cddivida"
        If cdsubdivida <> "" Then comando &= " and cdsubdivida=@cdsubdivida"


        Dim da As New SqlClient.SqlDataAdapter(comando, conn)
        ' The text arguments are converted to each parameter's SqlDbType when Fill runs, so each
        ' non-empty box must hold a number.
        If sistema <> "" Then da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        If seqsistema <> "" Then da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        If ano <> "" Then da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        If mes <> "" Then da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        If parcela <> "" Then da.SelectCommand.Parameters.Add("@parcela", SqlDbType.BigInt).Value = parcela
        If cddivida <> "" Then da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        If cdsubdivida <> "" Then da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        da.Fill(DsFinanceiro)

        ' Cells are added in a fixed order: 0 contribuinte, 1 name, 2 sistema, 3 seqsistema, 4
        ' ano, 5 mes, 6 parcela, 7 cddivida, 8 cdsubdivida, 9 due date, 10 new date. Alterar reads
        ' them back by these positions, so reordering the cells breaks it.
        For Each linha As DataRow In DsFinanceiro.Tables(0).Rows
            Dim X As New DataGridViewRow

            Dim codigo_contribuinte As New DataGridViewTextBoxCell
            codigo_contribuinte.Value = linha.Item("contribuinte").ToString
            X.Cells.Add(codigo_contribuinte)

            Dim nome_contribuinte As New DataGridViewTextBoxCell
            ' Runs one extra query per installment to fetch the taxpayer's name.
            nome_contribuinte.Value = BuscaNomeContribuinte(linha.Item("contribuinte"))
            X.Cells.Add(nome_contribuinte)

            Dim sistema_contribuinte As New DataGridViewTextBoxCell
            sistema_contribuinte.Value = linha.Item("sistema").ToString
            X.Cells.Add(sistema_contribuinte)

            Dim seqsistema_contribuinte As New DataGridViewTextBoxCell
            seqsistema_contribuinte.Value = linha.Item("seqsistema").ToString
            X.Cells.Add(seqsistema_contribuinte)

            Dim ano_contribuinte As New DataGridViewTextBoxCell
            ano_contribuinte.Value = linha.Item("ano").ToString
            X.Cells.Add(ano_contribuinte)

            Dim mes_contribuinte As New DataGridViewTextBoxCell
            mes_contribuinte.Value = linha.Item("mes").ToString
            X.Cells.Add(mes_contribuinte)

            Dim parcela_contribuinte As New DataGridViewTextBoxCell
            parcela_contribuinte.Value = linha.Item("parcela").ToString
            X.Cells.Add(parcela_contribuinte)

            Dim cddivida_contribuinte As New DataGridViewTextBoxCell
            cddivida_contribuinte.Value = linha.Item("cddivida").ToString
            X.Cells.Add(cddivida_contribuinte)

            Dim cdsubdivida_contribuinte As New DataGridViewTextBoxCell
            cdsubdivida_contribuinte.Value = linha.Item("cdsubdivida").ToString
            X.Cells.Add(cdsubdivida_contribuinte)

            Dim vencimento_contribuinte As New DataGridViewTextBoxCell
            ' Keeps the first ten characters of the date text, which drops the time part when the
            ' culture writes the date as day/month/year.
            vencimento_contribuinte.Value = Mid(linha.Item("vencimento").ToString, 1, 10)
            X.Cells.Add(vencimento_contribuinte)

            Dim novo_vencimento_contribuinte As New DataGridViewTextBoxCell
            ' The new date starts empty. Alterar skips any row where it is still empty.
            novo_vencimento_contribuinte.Value = ""
            X.Cells.Add(novo_vencimento_contribuinte)

            FrmAlteracaoVencimento.DataGridDetalhes.Rows.Add(X)
        Next
    End Sub

    ''' <summary>
    ''' When no taxpayer matches, Rows(0) throws and "Erro" is returned, so that text appears in the
    ''' name column. A null nome gives an empty string.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer) As Object
        Try
            Dim nome_contribuinte As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then
                nome_contribuinte = row("nome").ToString
            End If

            Return nome_contribuinte
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Walks every grid row and acts only on rows with text in column 10. It returns "" when all
    ''' rows succeed. If a cell conversion throws, it returns "Erro" at that row, and rows already
    ''' handled stay written.
    ''' </summary>
    Function Alterar() As Object
        Try
            For i As Integer = 0 To FrmAlteracaoVencimento.DataGridDetalhes.RowCount - 1
                With FrmAlteracaoVencimento
                    If .DataGridDetalhes.Rows(i).Cells(10).Value <> "" Then
                        Dim contribuinte As Double = .DataGridDetalhes.Rows(i).Cells(0).Value
                        Dim sistema As Integer = .DataGridDetalhes.Rows(i).Cells(2).Value
                        Dim seqsistema As Double = .DataGridDetalhes.Rows(i).Cells(3).Value
                        Dim ano As Integer = .DataGridDetalhes.Rows(i).Cells(4).Value
                        Dim mes As Integer = .DataGridDetalhes.Rows(i).Cells(5).Value
                        Dim parcela As Integer = .DataGridDetalhes.Rows(i).Cells(6).Value
                        Dim cddivida As Integer = .DataGridDetalhes.Rows(i).Cells(7).Value
                        Dim cdsubdivida As Integer = .DataGridDetalhes.Rows(i).Cells(8).Value
                        ' Both date cells are converted from text using the current culture. An
                        ' edited cell that cannot be read as a date throws and ends the loop.
                        Dim vencimento As DateTime = .DataGridDetalhes.Rows(i).Cells(9).Value
                        Dim novo_vencimento As DateTime = .DataGridDetalhes.Rows(i).Cells(10).Value

                        ' The change is logged before the update. Each of the two calls catches
                        ' its own errors and shows a message, so a failed log row does not stop
                        ' the due-date update.
                        GravarALteracao(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, novo_vencimento)
                        AlteraFinanceiro(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, novo_vencimento)
                    End If
                End With
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Records the old and new due dates with the full installment key, plus the time from Now and
    ''' the WkCodUsuario user.
    ''' </summary>
    Sub GravarALteracao(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer,
                        ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                        ByVal vencimento As Date, ByVal novo_vencimento As Date)
        Try
            Dim cmd As New SqlClient.SqlCommand("Insert into tb_alteracoes_vencimento " &
                            "(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, novo_vencimento, data_alteracao, usuario) " &
                            "values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @vencimento, @novo_vencimento, @data_alteracao, @usuario)", conn)
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@novo_vencimento", SqlDbType.Date).Value = novo_vencimento
            cmd.Parameters.Add("@data_alteracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the same new date in two tables. The first is keyed by the full installment key,
    ''' including contribuinte.
    ''' </summary>
    Sub AlteraFinanceiro(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer,
                        ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                         ByVal novo_vencimento As Date)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "update tb_cadastro_financeiro set vencimento=@novo_vencimento where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@novo_vencimento", SqlDbType.Date).Value = novo_vencimento

            ' This opens the connection unconditionally, unlike the other writes, which check
            ' whether it is closed first.
            conn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()

            ' The key for tb_cadastro_financeiro_seq has no contribuinte, so every row matching
            ' the other seven fields gets the new date.
            Dim cmd2 As New SqlClient.SqlCommand("", conn)
            cmd2.CommandText = "update tb_cadastro_financeiro_seq set vencimento=@novo_vencimento where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd2.Parameters.Add("@novo_vencimento", SqlDbType.Date).Value = novo_vencimento

            conn.Open()
            cmd2.ExecuteNonQuery()
            cmd2 = Nothing
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
