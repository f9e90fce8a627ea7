''' <summary>
''' Back end of FrmExtorno_Cancelamento: reverses cancellations made by FrmCancelamento_Divida
''' and FrmCancelamentoParametros, for the taxes ticked in the grid, and records each reversal in
''' tb_extorno_cancelamento. It reads and fills the form's default instance and shares the global
''' conn; the filters and helpers are dbCancelamento_Divida's.
''' </summary>
Public Class dbExtorno_Cancelamento

    ''' <summary>
    ''' Both parts are cast to varchar so that + joins them as text instead of adding numbers. Any
    ''' error leaves the combo unbound.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExtorno_Cancelamento.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExtorno_Cancelamento.CmbSistema.DisplayMember = "coluna12"
            FrmExtorno_Cancelamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filters, the grid and the total. The total is written as the literal "0,00", the
    ''' comma-decimal form.
    ''' </summary>
    Public Sub Limpar()
        With FrmExtorno_Cancelamento
            .TxtDataCancelamento.Value = Now
            .TxtMotivo.Text = ""
            .CmbSistema.SelectedIndex = -1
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

    ''' <summary>Lists the cancelled taxes of the matching debts, one grid row a tax, ticked.</summary>
    Public Sub ConsultaDivida(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String)
        ' The condition "not s.data_cancelamento is null" makes the shared listing return only
        ' taxes that are cancelled now, which are the ones a reversal can undo.
        dbCancelamento_Divida.ListarTributos(FrmExtorno_Cancelamento.GridItens, "not s.data_cancelamento is null", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida)
    End Sub

    Public Sub SomarValorGrid()
        ' The sum covers only the ticked rows and is shown with two decimals in the current
        ' culture.
        FrmExtorno_Cancelamento.TxtValorTotal.Text = dbCancelamento_Divida.SomaMarcados(FrmExtorno_Cancelamento.GridItens).ToString("N2")
    End Sub

    ''' <summary>"Sim" when some grid row is left unticked, "" when all are ticked.</summary>
    Public Function VerificaSelecao() As String
        ' The ticked count is compared with the row count. With 5 rows and 3 ticked, 3 < 5 gives
        ' "Sim". With an empty grid, 0 < 0 is false and gives "".
        Return If(dbCancelamento_Divida.TributosMarcados(FrmExtorno_Cancelamento.GridItens).Count < FrmExtorno_Cancelamento.GridItens.Rows.Count, "Sim", "")
    End Function

    ''' <summary>
    ''' Writes one log row of a reversal. sistema and ano are always stored. The other key parts go
    ''' through OuNulo, and the result is Executar's. Only an exception raised while the command is
    ''' built gives "Erro" directly.
    ''' </summary>
    Public Function Gravar(data As Date, hora As String, usuario As String, data_extorno As Date, motivo As String, sistema As Integer, cadastro As String, ano As Integer, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor As Decimal) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("INSERT INTO tb_extorno_cancelamento(data,hora,usuario,data_extorno,motivo,sistema,cadastro,ano,mes,parcela,coddivida,codsubdivida,valor_extornado) VALUES (@data,@hora,@usuario,@data_extorno,@motivo,@sistema,@cadastro,@ano,@mes,@parcela,@coddivida,@codsubdivida,@valor)", conn)
            cmd.Parameters.Add("@data", SqlDbType.Date).Value = data
            cmd.Parameters.Add("@hora", SqlDbType.VarChar, 10).Value = hora
            cmd.Parameters.Add("@usuario", SqlDbType.VarChar, 25).Value = usuario
            cmd.Parameters.Add("@data_extorno", SqlDbType.Date).Value = data_extorno
            cmd.Parameters.Add("@motivo", SqlDbType.VarChar).Value = motivo
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = dbCancelamento_Divida.OuNulo(cadastro)
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = dbCancelamento_Divida.OuNulo(mes)
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = dbCancelamento_Divida.OuNulo(parcela)
            cmd.Parameters.Add("@coddivida", SqlDbType.Int).Value = dbCancelamento_Divida.OuNulo(coddivida)
            cmd.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = dbCancelamento_Divida.OuNulo(codsubdivida)
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            Return dbCancelamento_Divida.Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Takes the ticked cancelled taxes off each matching installment's cancelled value (valor is
    ''' their sum over all) and reopens an installment that was settled by its cancellation. With a
    ''' date (every tax ticked) its cancellation date and reason are cleared too.
    ''' </summary>
    Public Function GravaCancelamentoFinan(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, valor As Decimal, data_extorno As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' The FROM/WHERE tail is built once and used twice in the same command. The summed
            ' subquery and the exists check therefore pick the same cancelled, ticked taxes of
            ' each installment.
            Dim seq As String = "FROM tb_cadastro_financeiro_seq s WHERE " & dbCancelamento_Divida.ChaveSeq() & " and not s.data_cancelamento is null and " & dbCancelamento_Divida.TributoIn(cmd, FrmExtorno_Cancelamento.GridItens)
            ' The cancellation date and exemption code of the installment are cleared only when a
            ' reversal date comes in. With "" only the value and the payment change.
            Dim todos As String = If(data_extorno = "", "", ", data_cancelamento = null, codigo_isencao_cancelamento = null")
            cmd.CommandText = "update tb_cadastro_financeiro set valor_cancelado = isnull(valor_cancelado,0) - (select sum(s.valor) " & seq & "), pagamento = case when pagamento = data_cancelamento then null else pagamento end" & todos & " where " &
                dbCancelamento_Divida.Filtro(cmd, "", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida) & " and exists (select 1 " & seq & ")"
            Return dbCancelamento_Divida.Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>Reopens the ticked cancelled taxes of the matching installments.</summary>
    Public Function GravaCancelamentoFinanSeq(sistema As Integer, cadastro As String, ano As String, ano1 As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, data_extorno As String) As String
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            ' The alias s is replaced with the bare column because this update names
            ' tb_cadastro_financeiro_seq without an alias. The payment is cleared as well, so the
            ' tax is open again.
            cmd.CommandText = "update tb_cadastro_financeiro_seq set pagamento = null, data_cancelamento = null, codigo_isencao_cancelamento = null where not data_cancelamento is null and " &
                dbCancelamento_Divida.Filtro(cmd, "", sistema, cadastro, ano, ano1, mes, parcela, coddivida, codsubdivida) & " and " & dbCancelamento_Divida.TributoIn(cmd, FrmExtorno_Cancelamento.GridItens).Replace("s.tributo", "tributo")
            Return dbCancelamento_Divida.Executar(cmd)
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
End Class
