' Handles direct-revenue guides for the FrmReceitas_Diretas form. It fills the tribute, taxpayer
' and bank combos, edits an unbound item grid, saves a guide header with its items, and reloads,
' lists and soft-deletes guides. It also writes and removes the related financial rows through
' objGeral. Every method uses the shared connection conn, opening it only when it is closed and
' closing it afterwards, while SqlDataAdapter.Fill opens and closes a closed connection on its
' own. Saving runs Gravar, which inserts the header, reads its identity and then calls GravaItens;
' Carregar reverses that through CarregaItens.
Imports System.Data.SqlClient
Public Class dbReceitas_Diretas

    ''' <summary>
    ''' Helper created once per instance; GravaItensSeq, GravaFinan and GravaFinanSeq hand each
    ''' financial row to its methods.
    ''' </summary>
    Protected objGeral As dbGeral = New dbGeral

    ''' <summary>
    ''' On any error the combo is left unbound and the error message is shown.
    ''' </summary>
    Public Sub AlimentaTributo()
        Try
            ' In SQL Server, CAST to varchar without a length keeps at most 30 characters, so
            ' descricao is cast to varchar(max) to keep the whole text in the combo.
            Dim da As New SqlDataAdapter(("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_tributos where exercicio = @exercicio and  sistema = 66 order by descricao"), conn)
            ' Only tributes of the working year held in WkExercicio are offered, so the combo must
            ' be refilled if that year changes.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmReceitas_Diretas.CmbTributo.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diretas.CmbTributo.DisplayMember = "coluna12"
            FrmReceitas_Diretas.CmbTributo.ValueMember = "tributo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the pagamento value of the matching financial row for this guide and period, or
    ''' Nothing when there is no row or the row has no payment, because ExecuteScalar yields Nothing
    ''' on an empty result.
    ''' </summary>
    Public Function VerificaPagamento(contribuinte As Double, numero_guia As Double, ano As Integer, mes As Integer)
        Dim Pagamento As String
        Dim sqlcomando As SqlCommand = New SqlCommand("", conn)
        sqlcomando.CommandText = "Select pagamento from tb_cadastro_financeiro where contribuinte=@contribuinte and seqsistema = @numero_guia AND sistema = 66 and ano=@ano and mes=@mes and not pagamento is null"
        sqlcomando.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        sqlcomando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        sqlcomando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlcomando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlcomando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' The implicit conversion to String relies on late binding; the filter on pagamento rules
        ' out a DBNull result.
        Pagamento = sqlcomando.ExecuteScalar
        conn.Close()
        Return Pagamento
    End Function
    ''' <summary>
    ''' Taxpayers with a dt_exclusao are hidden; unlike AlimentaTributo, a failure here is swallowed
    ''' and the combo stays unbound with no message.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmReceitas_Diretas.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diretas.CmbContribuinte.DisplayMember = "nome"
            FrmReceitas_Diretas.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Soft delete: the guide row is kept and only stamped with the time and WkCodUsuario, and
    ''' AlimentaGrid skips stamped rows, so the guide drops out of the list while its items and
    ''' financial rows remain.
    ''' </summary>
    Public Sub ExclusaoGuia(id As Double)
        Dim sqlcomando As SqlCommand = New SqlCommand("", conn)
        sqlcomando.CommandText = "UPDATE tb_receitas_diretas SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE numero_guia = @numero_guia"
        sqlcomando.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        sqlcomando.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        sqlcomando.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = id
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlcomando.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Removes the financial rows of one guide and period in a single transaction, so either both
    ''' deletes apply or neither does.
    ''' </summary>
    Public Sub DeletaFinanSeq(contribuinte As Double, numero_guia As Double, ano As Integer, mes As Integer)
        Dim sqlcomando As SqlCommand = New SqlCommand("", conn)
        sqlcomando.Dispose()
        ' The detail rows are found by joining to tb_cadastro_financeiro on all seven key columns,
        ' so this delete must run before the parent rows below are removed, or the join would
        ' match nothing.
        sqlcomando.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.ano=@ano and finan.mes=@mes AND finan.sistema=66"
        sqlcomando.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        sqlcomando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        sqlcomando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sqlcomando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        sqlcomando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim trans As SqlTransaction = conn.BeginTransaction()
        Try
            sqlcomando.Transaction = trans
            sqlcomando.ExecuteNonQuery()
            sqlcomando.Dispose()
            ' The same command is reused, so the parameters added earlier are still in its
            ' collection; the new names with a 1 suffix keep them from clashing.
            sqlcomando.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 and ano=@ano1 and mes=@mes1 AND sistema=66"
            sqlcomando.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
            sqlcomando.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
            sqlcomando.Parameters.Add("@ano1", SqlDbType.Int).Value = ano
            sqlcomando.Parameters.Add("@mes1", SqlDbType.Int).Value = mes
            sqlcomando.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sqlcomando.ExecuteNonQuery()
            trans.Commit()
        Catch
            ' Rolls back the first delete as well and rethrows, so the caller sees the original
            ' error; Finally still closes the connection.
            trans.Rollback()
            Throw
        Finally
            conn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same query as AlimentaContribuinte but feeds the combo used to filter the guide list; errors
    ''' are swallowed in the same way.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmReceitas_Diretas.CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diretas.CmbContribuinteCons.DisplayMember = "nome"
            FrmReceitas_Diretas.CmbContribuinteCons.ValueMember = "codigo"

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets the per-item inputs to a value of 0,00 and a quantity of 1 before a tribute's default
    ''' value is loaded.
    ''' </summary>
    Public Sub LimparDadosTributo()
        FrmReceitas_Diretas.TxtValor.Text = "0,00"
        FrmReceitas_Diretas.TxtQuantidade.Text = "1"
    End Sub
    Public Sub LimparTributo()
        FrmReceitas_Diretas.TxtTributo.Text = ""
        ' Setting SelectedValue to -1 leaves the bound combo with no selection, as long as no
        ' tribute has the code -1.
        FrmReceitas_Diretas.CmbTributo.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Returns an empty string on success and "Erro" when the tribute does not exist for
    ''' WkExercicio or the query fails; a missing row makes Rows(0) throw.
    ''' </summary>
    Public Function BuscaTributo(ByVal Tributo As Integer)
        Try
            LimparDadosTributo()
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = 66 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            ' A NULL valor leaves the 0,00 set by LimparDadosTributo in place.
            If IsDBNull(dr.Item("valor")) = False Then
                FrmReceitas_Diretas.TxtValor.Text = dr.Item("valor").ToString
            End If
            BuscaTributo = ""
        Catch ex As Exception
            BuscaTributo = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Clears the whole form for a new guide: the emission date becomes now and the grid rows are
    ''' removed. The quantity is left blank here, unlike the 1 set by LimparDadosTributo.
    ''' </summary>
    Public Sub Limpar()
        FrmReceitas_Diretas.TxtGuia.Text = ""
        FrmReceitas_Diretas.TxtDataEmissao.Text = Now
        FrmReceitas_Diretas.TxtContribuinte.Text = ""
        FrmReceitas_Diretas.CmbContribuinte.SelectedValue = -1
        FrmReceitas_Diretas.CmbContribuinteCons.SelectedValue = -1
        FrmReceitas_Diretas.TxtTributo.Text = ""
        FrmReceitas_Diretas.CmbTributo.SelectedValue = -1
        FrmReceitas_Diretas.TxtQuantidade.Text = ""
        FrmReceitas_Diretas.TxtValor.Text = "0,00"
        FrmReceitas_Diretas.TxtValorTotal.Text = "0,00"
        FrmReceitas_Diretas.TxtDescricao.Text = ""
        FrmReceitas_Diretas.CmbBanco.SelectedValue = -1
        FrmReceitas_Diretas.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Adds up the valor cells of every grid row through late binding, so cells holding text, as
    ''' loaded by CarregaItens, are converted to Decimal; an empty grid gives 0.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim Valor As Decimal
        For Each row As DataGridViewRow In FrmReceitas_Diretas.GridItens.Rows
            Valor = Valor + row.Cells("valor").Value
        Next
        ' The sum is written without forcing two decimals, so items of 10.5 and 2 show as 12.5 in
        ' the current culture's number format.
        FrmReceitas_Diretas.TxtValorTotal.Text = Valor
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the tribute is already in the grid and an empty string otherwise, which
    ''' lets the form block duplicate items.
    ''' </summary>
    Public Function VerificaTributo(ByVal Tributo As Integer)
        Dim Msg As String = ""
        For Each row As DataGridViewRow In FrmReceitas_Diretas.GridItens.Rows
            If row.Cells("tributo").Value = Tributo Then
                Msg = "Erro"
            End If
        Next
        If Msg = "Erro" Then
            VerificaTributo = "Erro"
        Else
            VerificaTributo = ""
        End If
    End Function
    ''' <summary>
    ''' Returns the new guide number, or the string "Erro" on failure, so callers must check the
    ''' type or text of the result before using it as a number.
    ''' </summary>
    Public Function Gravar(data_emissao As Date, contribuinte As Integer, valor_total As Decimal, descricao As String, id_banco As Integer)
        Dim sqlcomando As SqlCommand = New SqlCommand("", conn)
        Dim NumeroGuia As Integer = 0
        Try
            sqlcomando.CommandText = "INSERT INTO tb_receitas_diretas(data_emissao,contribuinte,valor_total,descricao,id_banco,data,usuario) values (@data_emissao,@contribuinte,@valor_total,@descricao,@id_banco,@data,@usuario)"
            sqlcomando.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            sqlcomando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sqlcomando.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
            sqlcomando.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            sqlcomando.Parameters.Add("@id_banco", SqlDbType.Int).Value = id_banco
            sqlcomando.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            sqlcomando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery gives the number of affected rows, not the key; for example, 1
            ' inserted row leads to the identity lookup below.
            NumeroGuia = sqlcomando.ExecuteNonQuery
            If NumeroGuia > 0 Then
                ' @@IDENTITY is tied to the session, so it is read while conn is still open from
                ' the insert; Fill leaves an open connection open.
                NumeroGuia = fIdentity()
            End If
            conn.Close()
            ' Items are saved only after the header exists, because each item row carries the new
            ' guide number.
            GravaItens(NumeroGuia)
            Gravar = NumeroGuia
        Catch ex As Exception
            conn.Close()
            ' If the header was written before the failure, DeletaRegistro removes it along with
            ' any items already inserted, since GravaItens commits each row on its own.
            If NumeroGuia > 0 Then
                Try
                    DeletaRegistro(NumeroGuia)
                Catch
                    conn.Close()
                End Try
            End If
            Gravar = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the last identity produced on conn, or -99 when it cannot be read or parsed.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim da As SqlDataAdapter
            Dim ds As New DataSet
            da = New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row per grid line, each in its own command and without a transaction, so a
    ''' failure partway leaves the earlier rows saved.
    ''' </summary>
    Public Sub GravaItens(ByVal NumeroGuia As Integer)
        For Each row As DataGridViewRow In FrmReceitas_Diretas.GridItens.Rows
            Dim sqlcomando As SqlCommand = New SqlCommand("", conn)
            ' The INSERT has no column list, so the table's columns must be in the order guide,
            ' tribute, quantity and value.
            sqlcomando.CommandText = "INSERT INTO tb_receitas_diretas_tributos values(@numero_guia,@tributo,@quantidade,@valor)"
            sqlcomando.Parameters.Add("@numero_guia", SqlDbType.Int).Value = NumeroGuia
            sqlcomando.Parameters.Add("@tributo", SqlDbType.Int).Value = row.Cells("tributo").Value
            sqlcomando.Parameters.Add("@quantidade", SqlDbType.Int).Value = row.Cells("quantidade").Value
            sqlcomando.Parameters.Add("@valor", SqlDbType.Decimal).Value = row.Cells("valor").Value
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            sqlcomando.ExecuteNonQuery()
            sqlcomando = Nothing
            conn.Close()
        Next
    End Sub
    Public Sub DeletaRegistro(ByVal numero_guia As Integer)
        Dim sqlcomando As SqlCommand = New SqlCommand("", conn)
        sqlcomando.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        sqlcomando.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        sqlcomando.CommandText = "delete from tb_receitas_diretas WHERE numero_guia = @numero_guia"
        sqlcomando.ExecuteNonQuery()
        sqlcomando.CommandText = "delete from tb_receitas_diretas_tributos WHERE numero_guia = @numero_guia"
        sqlcomando.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Loads a saved guide into the form. Row 0 is read without a check, so an unknown number
    ''' throws to the caller.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)
        Limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_receitas_diretas where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        da.Fill(ds)
        Dim dr As DataRow
        dr = ds.Tables(0).Rows(0)
        FrmReceitas_Diretas.TxtGuia.Text = dr.Item("numero_guia").ToString
        FrmReceitas_Diretas.TxtDataEmissao.Text = dr.Item("data_emissao").ToString
        FrmReceitas_Diretas.TxtContribuinte.Text = dr.Item("contribuinte").ToString
        ' The combo is matched on the text form of the code; SelectedValue set to a value absent
        ' from the list leaves no selection.
        FrmReceitas_Diretas.CmbContribuinte.SelectedValue = dr.Item("contribuinte").ToString
        FrmReceitas_Diretas.TxtValorTotal.Text = dr.Item("valor_total").ToString
        FrmReceitas_Diretas.TxtDescricao.Text = dr.Item("descricao").ToString
        FrmReceitas_Diretas.CmbBanco.SelectedValue = dr.Item("id_banco").ToString
        ' Items are loaded last because CarregaItens takes the year from TxtDataEmissao, which
        ' must already hold this guide's date.
        CarregaItens(numero_guia)
    End Sub
    Public Sub AlimentaBanco()
        Try
            ' In SQL Server, concatenation with a NULL banco, agencia or descricao gives NULL by
            ' default, which shows that bank as a blank entry.
            Dim da As New SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As DataSet = New DataSet
            da.Fill(ds)
            FrmReceitas_Diretas.CmbBanco.DataSource = ds.Tables(0).DefaultView
            FrmReceitas_Diretas.CmbBanco.DisplayMember = "nomeadd"
            FrmReceitas_Diretas.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the saved items of one guide, replacing any rows already there.
    ''' </summary>
    Public Sub CarregaItens(ByVal numero_guia As Integer)
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_receitas_diretas_tributos where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
        da.Fill(ds)
        Dim NovaLinha As DataGridViewRow
        Dim ColunaTributo, ColunaDescricao, ColunaQuantidade, ColunaValor As DataGridViewCell

        FrmReceitas_Diretas.GridItens.Rows.Clear()
        For Each w As DataRow In ds.Tables(0).Rows
            ' The cells are added by position, in the order tribute, description, quantity and
            ' value, which must match the grid's column order, because other methods read the
            ' cells by column name.
            NovaLinha = New DataGridViewRow
            ColunaTributo = New DataGridViewTextBoxCell
            ColunaTributo.Value = w.Item("tributo").ToString
            NovaLinha.Cells.Add(ColunaTributo)
            ColunaDescricao = New DataGridViewTextBoxCell
            ' Descriptions come from the tribute table for the guide's emission year rather than
            ' for WkExercicio, so a guide from an earlier year shows that year's names.
            ColunaDescricao.Value = BuscaNomeTributo(w.Item("tributo"), CDate(FrmReceitas_Diretas.TxtDataEmissao.Text).Year)
            NovaLinha.Cells.Add(ColunaDescricao)
            ColunaQuantidade = New DataGridViewTextBoxCell
            ColunaQuantidade.Value = w.Item("quantidade").ToString
            NovaLinha.Cells.Add(ColunaQuantidade)
            ColunaValor = New DataGridViewTextBoxCell
            ColunaValor.Value = w.Item("valor").ToString
            NovaLinha.Cells.Add(ColunaValor)
            FrmReceitas_Diretas.GridItens.Rows.Add(NovaLinha)
            NovaLinha = Nothing
        Next
    End Sub
    ''' <summary>
    ''' Appends one unbound row in the same cell order that CarregaItens uses; duplicates are not
    ''' checked here, since VerificaTributo does that.
    ''' </summary>
    Public Sub AdicionaItem(ByVal tributo As Integer, ByVal descricao As String, ByVal quantidade As Integer, ByVal valor As Decimal)
        Dim NovaLinha As DataGridViewRow
        Dim ColunaTributo, ColunaDescricao, ColunaQuantidade, ColunaValor As DataGridViewCell
        NovaLinha = New DataGridViewRow
        ColunaTributo = New DataGridViewTextBoxCell
        ColunaTributo.Value = tributo
        NovaLinha.Cells.Add(ColunaTributo)
        ColunaDescricao = New DataGridViewTextBoxCell
        ColunaDescricao.Value = descricao
        NovaLinha.Cells.Add(ColunaDescricao)
        ColunaQuantidade = New DataGridViewTextBoxCell
        ColunaQuantidade.Value = quantidade
        NovaLinha.Cells.Add(ColunaQuantidade)
        ColunaValor = New DataGridViewTextBoxCell
        ColunaValor.Value = valor
        NovaLinha.Cells.Add(ColunaValor)
        FrmReceitas_Diretas.GridItens.Rows.Add(NovaLinha)
        NovaLinha = Nothing
    End Sub
    ''' <summary>
    ''' Returns the tribute's description for the given year, or an empty string when the tribute is
    ''' missing, its description is NULL or the query fails.
    ''' </summary>
    Public Function BuscaNomeTributo(ByVal Tributo As Integer, ByVal exercicio As Integer)
        Try
            Dim Descricao As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select descricao from tb_tributos where exercicio = @exercicio and sistema = 66 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim dr As DataRow
            dr = ds.Tables(0).Rows(0)
            If IsDBNull(dr.Item("descricao")) = False Then
                Descricao = dr.Item("descricao").ToString
            End If
            BuscaNomeTributo = Descricao
        Catch ex As Exception
            BuscaNomeTributo = ""
        End Try
    End Function
    ''' <summary>
    ''' Lists the guides that are not deleted, with emission dates between the two dd/mm/yyyy
    ''' strings and optionally for a single taxpayer code, then binds and labels the result.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        Dim wsSqlx As String
        Try
            Dim data As New DataSet
            If contribuinte = "" Then
                wsSqlx = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.contribuinte,tb2.nome,tb1.valor_total" & _
                         " FROM tb_receitas_diretas as tb1" & _
                         " inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo " & _
                         " where tb1.data_emissao BETWEEN @datainicial and @datafinal and data_exclusao is null order by tb1.data_emissao"
            Else
                wsSqlx = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.contribuinte,tb2.nome,tb1.valor_total" & _
                        " FROM tb_receitas_diretas as tb1" & _
                        " inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo " & _
                        " where tb1.data_emissao BETWEEN @datainicial and @datafinal and contribuinte = @contribuinte and data_exclusao is null order by tb1.data_emissao"
            End If
            Dim oleDbDataAdapter1 As SqlDataAdapter
            Dim oleDbSelectCommand1 As New SqlCommand(wsSqlx, conn)
            ' Mid(d,7,4) takes the year, Mid(d,3,4) the slash-month-slash part and Mid(d,1,2) the
            ' day, so dd/mm/yyyy becomes yyyy/mm/dd, which SQL Server converts back to a date for
            ' the comparison.
            oleDbSelectCommand1.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            oleDbSelectCommand1.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                oleDbSelectCommand1.Parameters.Add("@contribuinte", SqlDbType.VarChar).Value = contribuinte
            End If

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                oleDbDataAdapter1 = New SqlDataAdapter(oleDbSelectCommand1)
                ' Turning off constraints lets the joined result load without key checks on the
                ' DataSet.
                data.EnforceConstraints = False
                oleDbDataAdapter1.Fill(data)
            Catch oleDbException As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " + oleDbException.Message)
            Catch ex As Exception
                ' A query error is shown and then the code continues, but the empty DataSet has no
                ' table, so Tables(0) below throws and the outer Catch silently leaves the grid as
                ' it was.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                oleDbSelectCommand1.Dispose()
            End Try
            grid.DataSource = data
            grid.DataMember = data.Tables(0).ToString
            ' Widths and headers are set by position, so they depend on the five columns staying
            ' in the SELECT order.
            grid.Columns(0).Width = 60
            grid.Columns(1).Width = 70
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 250
            grid.Columns(4).Width = 80
            grid.Columns(0).HeaderText = "Guia"
            grid.Columns(1).HeaderText = "Emissão"
            grid.Columns(2).HeaderText = "Contribuinte"
            grid.Columns(3).HeaderText = "Nome"
            grid.Columns(4).HeaderText = "Valor"
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' For each saved item of the guide, hands objGeral.GravarFinanceiroSeqPago a row for sistema
    ''' 66, the year and month of the due date, the tribute code, that date twice and the item value
    ''' twice.
    ''' </summary>
    Public Function GravaItensSeq(ByVal numero_guia As Integer, ByVal vencimento As Date)
        Dim WkRegistro As String
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        WkRegistro = ""
        Try
            da = New SqlDataAdapter("Select * from tb_receitas_diretas_tributos where numero_guia = @numero_guia", conn)
            da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each w As DataRow In ds.Tables(0).Rows
                WkRegistro = objGeral.GravarFinanceiroSeqPago(66, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, w.Item("tributo").ToString, vencimento, vencimento, w.Item("valor").ToString, w.Item("valor").ToString, 0D, 0D, 0D, 0D, 0D)
            Next
            ' Only the result of the last call is kept; a guide with no items returns an empty
            ' string and any exception returns "Erro".
            GravaItensSeq = WkRegistro
        Catch ex As Exception
            GravaItensSeq = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Groups the existing tb_cadastro_financeiro_seq rows of this guide by period, installment and
    ''' due date and sums their values, so those rows must already be written.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal numero_guia As Integer)
        Dim Registro As String = ""
        Dim NossoNumero As Integer
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        Try
            da = New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema group by sistema,seqsistema,ano,mes,parcela,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = 66
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each w As DataRow In ds.Tables(0).Rows
                ' Each group gets its own number from objGeral.BuscaNossoNumero. For example, two
                ' items of 10 and 15 with the same due date form one group and produce one
                ' financial row of 25.
                NossoNumero = objGeral.BuscaNossoNumero()
                objGeral.GravarFinanceiro(contribuinte, 66, numero_guia, w.Item("ano").ToString, w.Item("mes").ToString, w.Item("parcela").ToString, 0, 0, w.Item("valor").ToString, w.Item("vencimento").ToString, NossoNumero)
            Next
            ' Registro is never changed, so success always returns an empty string, while any
            ' exception returns "Erro".
            GravaFinan = Registro
        Catch ex As Exception
            GravaFinan = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Like GravaItensSeq, but goes through objGeral.GravarFinanceiroSeq with only one value and
    ''' one date per item, and returns the last result, an empty string when there are no items, or
    ''' "Erro".
    ''' </summary>
    Public Function GravaFinanSeq(ByVal numero_guia As Integer, ByVal vencimento As Date)
        Dim WkRegistro As String = ""
        Dim ds As New DataSet
        Dim da As SqlDataAdapter
        Try
            da = New SqlDataAdapter("Select * from tb_receitas_diretas_tributos where numero_guia = @numero_guia", conn)
            da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each w As DataRow In ds.Tables(0).Rows
                WkRegistro = objGeral.GravarFinanceiroSeq(66, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, w.Item("tributo").ToString, w.Item("valor").ToString, vencimento)
            Next
            GravaFinanSeq = WkRegistro
        Catch ex As Exception
            GravaFinanSeq = "Erro"
        End Try
    End Function
End Class
