''' <summary>
''' Back end of FrmCancelamento_Divida: cancels debts (tb_cadastro_financeiro) of one system by
''' registration, year range, month, installment and debt codes, wholly or only for the taxes
''' ticked in the grid (tb_cadastro_financeiro_seq). It reads and fills the form's default
''' instance and shares the global conn. Writes return "" on success and "Erro" on failure.
''' </summary>
Public Class dbCancelamento_Divida

    ' The filter of the last write, which GravaValorCancelamentoFinan applies again.
    Private ultimoFiltro As Object()

    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCancelamento_Divida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmCancelamento_Divida.CmbSistema.DisplayMember = "coluna12"
            FrmCancelamento_Divida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AlimentaMotivo()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_motivo_cancelamento order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmCancelamento_Divida.CmbMotivo_Cancelamento.DataSource = ds.Tables(0).DefaultView
            FrmCancelamento_Divida.CmbMotivo_Cancelamento.DisplayMember = "coluna12"
            FrmCancelamento_Divida.CmbMotivo_Cancelamento.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Limpar()
        FrmCancelamento_Divida.TxtDataCancelamento.Value = Now
        FrmCancelamento_Divida.CmbMotivo_Cancelamento.SelectedIndex = -1
        FrmCancelamento_Divida.CmbSistema.SelectedIndex = -1
        FrmCancelamento_Divida.TxtObservacao.Text = ""
        Limpar1()
    End Sub

    ''' <summary>Clears the search fields, the grid and its total; date, reason and system stay.</summary>
    Public Sub Limpar1()
        With FrmCancelamento_Divida
            .TxtNossoNumero.Text = ""
            .TxtCadastro.Text = ""
            .TxtAno.Text = ""
            .TxtAno1.Text = ""
            .TxtMes.Text = ""
            .TxtParcela.Text = ""
            .TxtCodDivida.Text = ""
            .TxtCodSubDivida.Text = ""
            .GridItens.Rows.Clear()
            .TxtValorTotal.Text = "0,00"
        End With
    End Sub

    ''' <summary>
    ''' Lists the open taxes of the debts that match, one grid row a tax: ticked, its code, its
    ''' description, how many installments carry it and their sum.
    ''' </summary>
    Public Sub ConsultaDivida(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String)
        ListarTributos(FrmCancelamento_Divida.GridItens, "s.pagamento is null", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida)
    End Sub

    Public Sub SomarValorGrid()
        FrmCancelamento_Divida.TxtValorTotal.Text = SomaMarcados(FrmCancelamento_Divida.GridItens).ToString("N2")
    End Sub

    ''' <summary>"Sim" when some grid row is left unticked, "" when all are ticked.</summary>
    Public Function VerificaSelecao() As String
        Return If(TributosMarcados(FrmCancelamento_Divida.GridItens).Count < FrmCancelamento_Divida.GridItens.Rows.Count, "Sim", "")
    End Function

    ''' <summary>
    ''' Finds an open debt by its nosso número (and due date, when given) and puts its key on the
    ''' screen. "" when found, "Erro" when no open debt carries that number.
    ''' </summary>
    Public Function BuscaNossoNumero(nossonumero As Double, vencimento As String) As String
        Try
            Dim sql As String = "Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida from tb_cadastro_financeiro where nossonumero = @nossonumero and pagamento is null"
            If vencimento <> "" Then sql &= " and vencimento = @vencimento"
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            If vencimento <> "" Then da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = CDate(vencimento)
            Dim dt As New DataTable
            da.Fill(dt)
            If dt.Rows.Count = 0 Then Return "Erro"
            Dim row As DataRow = dt.Rows(0)
            With FrmCancelamento_Divida
                .CmbSistema.SelectedValue = row("sistema")
                .TxtCadastro.Text = row("seqsistema").ToString
                .TxtAno.Text = row("ano").ToString
                .TxtAno1.Text = row("ano").ToString
                .TxtMes.Text = row("mes").ToString
                .TxtParcela.Text = row("parcela").ToString
                .TxtCodDivida.Text = row("cddivida").ToString
                .TxtCodSubDivida.Text = row("cdsubdivida").ToString
            End With
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Records the cancellation in tb_cancelamento_divida, one row an installment that matches,
    ''' with the sum of its open ticked taxes (valor_total is the sum over all of them).
    ''' </summary>
    Public Function Gravar(data As Date, hora As String, usuario As String, data_cancelamento As Date, codigo_motivo As Integer, sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor_total As Decimal, observacao As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim seq As String = "FROM tb_cadastro_financeiro_seq s WHERE " & ChaveSeq() & " and s.pagamento is null and " & TributoIn(cmd, FrmCancelamento_Divida.GridItens)
            cmd.CommandText = "INSERT INTO tb_cancelamento_divida(data,hora,usuario,data_cancelamento,codigo_motivo,sistema,cadastro,ano,mes,parcela,coddivida,codsubdivida,valor_cancelado,observacao) " &
                "SELECT @data,@hora,@usuario,@data_cancelamento,@codigo_motivo,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,(select sum(s.valor) " & seq & "),@observacao FROM tb_cadastro_financeiro WHERE pagamento is null and " &
                Filtro(cmd, "", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida) & " and exists (select 1 " & seq & ")"
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = data
            cmd.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = hora
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
            cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = data_cancelamento
            cmd.Parameters.Add("@codigo_motivo", SqlDbType.Int).Value = codigo_motivo
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            Return Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Adds to each matching open installment the sum of its open ticked taxes (valor_total is
    ''' the sum of them all) as cancelled, and records the reason. With a date (every tax ticked)
    ''' the installment is settled as cancelled on it; with "" it stays open.
    ''' </summary>
    Public Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor_total As Decimal, data_cancelamento As String, codigo_motivo As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim seq As String = "FROM tb_cadastro_financeiro_seq s WHERE " & ChaveSeq() & " and s.pagamento is null and " & TributoIn(cmd, FrmCancelamento_Divida.GridItens)
            cmd.CommandText = "update tb_cadastro_financeiro set valor_cancelado = isnull(valor_cancelado,0) + (select sum(s.valor) " & seq & "), pagamento = @data_cancelamento, data_cancelamento = @data_cancelamento, codigo_isencao_cancelamento = @codigo_motivo where pagamento is null and " &
                Filtro(cmd, "", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida) & " and exists (select 1 " & seq & ")"
            cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = OuNulo(data_cancelamento)
            cmd.Parameters.Add("@codigo_motivo", SqlDbType.Int).Value = OuNulo(codigo_motivo)
            Return Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>Settles the ticked open taxes of the matching installments as cancelled.</summary>
    Public Function GravaCancelamentoFinanSeq(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, data_cancelamento As String, codigo_motivo As String) As String
        Try
            ultimoFiltro = New Object() {sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida}
            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "update tb_cadastro_financeiro_seq set pagamento = @data_cancelamento, data_cancelamento = @data_cancelamento, codigo_isencao_cancelamento = @codigo_motivo where pagamento is null and " &
                Filtro(cmd, "", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida) & " and " & TributoIn(cmd, FrmCancelamento_Divida.GridItens).Replace("s.tributo", "tributo")
            cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = OuNulo(data_cancelamento)
            cmd.Parameters.Add("@codigo_motivo", SqlDbType.Int).Value = OuNulo(codigo_motivo)
            Return Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' After a cancellation of some taxes only: an installment of the last filter whose taxes are
    ''' now all settled is itself settled, as cancelled on its taxes' latest cancellation date.
    ''' </summary>
    Public Function GravaValorCancelamentoFinan(codigo_motivo As Integer) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim f = ultimoFiltro
            cmd.CommandText = "update tb_cadastro_financeiro set pagamento = (select max(s.data_cancelamento) FROM tb_cadastro_financeiro_seq s WHERE " & ChaveSeq() & "), data_cancelamento = (select max(s.data_cancelamento) FROM tb_cadastro_financeiro_seq s WHERE " & ChaveSeq() & "), codigo_isencao_cancelamento = @codigo_motivo where pagamento is null and " &
                Filtro(cmd, "", f(0), f(1), f(2), f(3), f(4), f(5), f(6), f(7)) &
                " and exists (select 1 FROM tb_cadastro_financeiro_seq s WHERE " & ChaveSeq() & " and not s.data_cancelamento is null) and not exists (select 1 FROM tb_cadastro_financeiro_seq s WHERE " & ChaveSeq() & " and s.pagamento is null)"
            cmd.Parameters.Add("@codigo_motivo", SqlDbType.Int).Value = codigo_motivo
            Return Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

#Region "Shared with dbExtorno_Cancelamento"
    ''' <summary>
    ''' Fills a cancellation grid (tick, tax, description, quantity, value) with the taxes of
    ''' tb_cadastro_financeiro_seq that meet condicao and the filter, summed by tax.
    ''' </summary>
    Friend Shared Sub ListarTributos(grid As DataGridView, condicao As String, sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String)
        grid.Rows.Clear()
        Try
            Dim da As New SqlClient.SqlDataAdapter("", conn)
            da.SelectCommand.CommandText = "select s.tributo, max(t.descricao) as descricao, count(*) as quantidade, sum(s.valor) as valor from tb_cadastro_financeiro_seq s left join tb_tributos t on t.exercicio = s.ano and t.sistema = s.sistema and t.tributo = s.tributo where " &
                condicao & " and " & Filtro(da.SelectCommand, "s.", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida) & " group by s.tributo order by s.tributo"
            Dim dt As New DataTable
            da.Fill(dt)
            For Each row As DataRow In dt.Rows
                grid.Rows.Add(True, row("tributo"), row("descricao").ToString, row("quantidade"), CDec(row("valor")).ToString("N2"))
            Next
        Catch ex As Exception
            MsgBox("Erro na Consulta!")
        End Try
    End Sub

    ''' <summary>
    ''' The condition on system, registration, years from ano to ano1, month, installment (above 0
    ''' when none is given) and debt codes; an empty value leaves its condition out.
    ''' </summary>
    Friend Shared Function Filtro(cmd As SqlClient.SqlCommand, prefixo As String, sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String) As String
        Dim sql As String = prefixo & "sistema = @sistema"
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Dim filtros As String()() = {New String() {"seqsistema", "=", "@cadastro", cadastro}, New String() {"ano", ">=", "@ano", ano}, New String() {"ano", "<=", "@ano1", ano1},
            New String() {"mes", "=", "@mes", mes}, New String() {"parcela", "=", "@parcela", parcela}, New String() {"cddivida", "=", "@coddivida", coddivida},
            New String() {"cdsubdivida", "=", "@codsubdivida", codsubdivida}}
        For Each f In filtros
            If f(3) <> "" Then
                sql &= " and " & prefixo & f(0) & " " & f(1) & " " & f(2)
                cmd.Parameters.Add(f(2), If(f(2) = "@cadastro", SqlDbType.BigInt, SqlDbType.Int)).Value = f(3)
            End If
        Next
        If parcela = "" Then sql &= " and " & prefixo & "parcela > 0"
        Return sql
    End Function

    ''' <summary>The key of a tax row (alias s) against its installment in tb_cadastro_financeiro.</summary>
    Friend Shared Function ChaveSeq() As String
        Dim sql As String = ""
        For Each c In {"sistema", "seqsistema", "ano", "mes", "parcela", "cddivida", "cdsubdivida"}
            sql &= If(sql = "", "", " and ") & "s." & c & " = tb_cadastro_financeiro." & c
        Next
        Return sql
    End Function

    ''' <summary>"s.tributo in (...)" over the ticked grid rows, as parameters.</summary>
    Friend Shared Function TributoIn(cmd As SqlClient.SqlCommand, grid As DataGridView) As String
        Dim nomes As New List(Of String)
        For Each tributo In TributosMarcados(grid)
            nomes.Add("@tributo" & nomes.Count)
            cmd.Parameters.Add(nomes(nomes.Count - 1), SqlDbType.Int).Value = tributo
        Next
        If nomes.Count = 0 Then Return "1 = 0"
        Return "s.tributo in (" & String.Join(",", nomes) & ")"
    End Function

    Friend Shared Function TributosMarcados(grid As DataGridView) As List(Of Integer)
        Dim lista As New List(Of Integer)
        For Each linha As DataGridViewRow In grid.Rows
            If linha.Cells(0).Value = True Then lista.Add(CInt(linha.Cells(1).Value))
        Next
        Return lista
    End Function

    Friend Shared Function SomaMarcados(grid As DataGridView) As Decimal
        Dim total As Decimal = 0
        For Each linha As DataGridViewRow In grid.Rows
            If linha.Cells(0).Value = True Then total += CDec(linha.Cells(4).Value)
        Next
        Return total
    End Function

    Friend Shared Function OuNulo(valor As String) As Object
        If valor = "" Then Return DBNull.Value
        Return valor
    End Function

    Friend Shared Function Executar(cmd As SqlClient.SqlCommand) As String
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try
    End Function
#End Region
End Class
