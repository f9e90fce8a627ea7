Public Class dbReceitas_Diretas
    ''' <summary>
    ''' Helper whose GravarFinanceiroSeq, GravarFinanceiroSeqPago, GravarFinanceiro and
    ''' BuscaNossoNumero methods write the receivable rows built by GravaItensSeq, GravaFinanSeq and
    ''' GravaFinan.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Binds CmbTributo to the taxes of the current fiscal year WkExercicio under sistema 66. The
    ''' value is the tax code and the display text is the code plus the whole description. Any
    ''' failure is shown, and the combo keeps whatever it showed before.
    ''' </summary>
    Public Sub AlimentaTributo()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  tributo,(cast(tributo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_tributos where exercicio = " & WkExercicio & " and  sistema = 66 order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmReceitas_Diretas

                .CmbTributo.DataSource = ds.Tables(0).DefaultView
                .CmbTributo.DisplayMember = "coluna12"
                .CmbTributo.ValueMember = "tributo"

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the pagamento value of the receivable row for this taxpayer, with the slip number as
    ''' seqsistema, plus year, month and sistema 66. Rows without a payment are filtered out, so an
    ''' unpaid or missing slip yields no value. ExecuteScalar reads only the first column of the
    ''' first row.
    ''' </summary>
    Public Function VerificaPagamento(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer)
        Dim pagamento As String
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select pagamento from tb_cadastro_financeiro where contribuinte=@contribuinte and seqsistema = @numero_guia AND sistema = 66 and ano=@ano and mes=@mes and not pagamento is null"
        cmd.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Connection = conn
        ' Every method shares the one connection conn. Each opens it only when it is closed and
        ' closes it again afterwards.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        pagamento = CStr(cmd.ExecuteScalar)
        conn.Close()

        Return pagamento
    End Function
    ''' <summary>
    ''' Binds the entry combo to taxpayers not marked excluded, sorted by name, with codigo as the
    ''' selected value.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmReceitas_Diretas

                .CmbContribuinte.DataSource = ds.Tables(0).DefaultView
                .CmbContribuinte.DisplayMember = "nome"
                .CmbContribuinte.ValueMember = "codigo"

            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Cancels a slip without removing it by stamping the exclusion time and the current user.
    ''' AlimentaGrid hides rows with data_exclusao set. Items and receivable rows are left
    ''' untouched.
    ''' </summary>
    Public Sub ExclusaoGuia(ByVal id As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "UPDATE tb_receitas_diretas SET data_exclusao = @data_exclusao,usuario_exclusao=@usuario_exclusao WHERE numero_guia = " & id
        cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Deletes the receivable rows of one slip in two steps of one transaction: detail rows first,
    ''' then header rows.
    ''' </summary>
    Public Sub DeletaFinanSeq(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.Dispose()
        ' The detail rows are found through a join to the header rows on all seven key columns.
        ' The header rows must therefore still exist here, or this statement would match nothing
        ' and the detail rows would remain.
        cmd.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida) " & _
                          " WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.ano=@ano and finan.mes=@mes AND finan.sistema=66"
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim trans As SqlClient.SqlTransaction = conn.BeginTransaction()
        Try
            cmd.Transaction = trans
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            ' The four parameters of the first statement are still attached to this command. A
            ' parameter name cannot be declared twice in one batch, so the second set uses the
            ' suffix 1.
            cmd.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 and ano=@ano1 and mes=@mes1 AND sistema=66"
            cmd.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
            cmd.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@ano1", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes1", SqlDbType.Int).Value = mes
            cmd.ExecuteNonQuery()
            trans.Commit()
        Catch
            trans.Rollback()
            Throw
        Finally
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same query as AlimentaContribuinte, but filled into its own DataSet. The consultation combo
    ''' therefore has its own binding position and does not move when the entry combo changes.
    ''' </summary>
    Public Sub AlimentaContribuinteCons()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmReceitas_Diretas

                .CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
                .CmbContribuinteCons.DisplayMember = "nome"
                .CmbContribuinteCons.ValueMember = "codigo"

            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Resets value and quantity before a tax is chosen. The value uses a comma decimal, matching
    ''' the form's text format.
    ''' </summary>
    Public Sub LimparDadosTributo()
        FrmReceitas_Diretas.TxtValor.Text = "0,00"
        FrmReceitas_Diretas.TxtQuantidade.Text = "1"
    End Sub
    Public Sub LimparTributo()
        FrmReceitas_Diretas.TxtTributo.Text = ""
        FrmReceitas_Diretas.CmbTributo.SelectedValue = -1
    End Sub
    ''' <summary>
    ''' Loads the default value of one tax of the current fiscal year into TxtValor. It returns ""
    ''' on success, or "Erro" when the tax does not exist: Rows(0) then throws, and TxtValor keeps
    ''' the 0,00 just written. A null valor also leaves 0,00.
    ''' </summary>
    Public Function BuscaTributo(ByVal Tributo As Integer)
        Try
            Call LimparDadosTributo()

            Dim Ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_tributos where exercicio = @exercicio and sistema = 66 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not Convert.IsDBNull(row("valor")) Then
                FrmReceitas_Diretas.TxtValor.Text = row("valor").ToString
            End If


            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Resets the whole form for a new slip, with the emission date set to now. It empties the item
    ''' grid, which holds unbound rows added by AdicionaItem and CarregaItens.
    ''' </summary>
    Public Sub Limpar()

        FrmReceitas_Diretas.TxtGuia.Text = ""
        FrmReceitas_Diretas.TxtDataEmissao.Value = Now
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
    ''' Adds the valor cell of every grid row into a Decimal and writes the sum to TxtValorTotal.
    ''' Cells hold Decimal values from AdicionaItem or text from CarregaItens, and both convert
    ''' implicitly. For example, rows of 10,50 and 4,25 give 14,75.
    ''' </summary>
    Public Sub SomarValorGrid()

        Dim wkTotal As Decimal
        For Each itemGuia As DataGridViewRow In FrmReceitas_Diretas.GridItens.Rows


            wkTotal += itemGuia.Cells("valor").Value

        Next

        FrmReceitas_Diretas.TxtValorTotal.Text = wkTotal
    End Sub
    ''' <summary>
    ''' Returns "Erro" when the tax is already an item in the grid, otherwise "". An empty grid
    ''' always gives "". The loop scans every row, and the comparison converts a text cell such as
    ''' "12" to match the integer 12.
    ''' </summary>
    Public Function VerificaTributo(ByVal Tributo As Integer)
        Dim Retorno As String = ""
        For Each row As DataGridViewRow In FrmReceitas_Diretas.GridItens.Rows

            If row.Cells("tributo").Value = Tributo Then
                Retorno = "Erro"
            End If


        Next


        If Retorno = "Erro" Then
            Return "Erro"
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Saves a slip header, then its grid items, and returns the new slip number. On failure it
    ''' deletes the header and items already written and returns the string "Erro", since the
    ''' function's return type is Object.
    ''' </summary>
    Public Function Gravar(ByVal data_emissao As Date, ByVal contribuinte As Integer, ByVal valor_total As Decimal, ByVal descricao As String, ByVal id_banco As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim NumeroDocumento As Integer = 0

        Try

            cmd.CommandText = "INSERT INTO tb_receitas_diretas(data_emissao,contribuinte,valor_total,descricao,id_banco,data,usuario) values (@data_emissao,@contribuinte,@valor_total,@descricao,@id_banco,@data,@usuario)"

            cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            cmd.Parameters.Add("@id_banco", SqlDbType.Int).Value = id_banco
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' ExecuteNonQuery returns the affected row count, 1 for a successful insert, not the
            ' key. The key is read next, while the same connection is still open.
            NumeroDocumento = cmd.ExecuteNonQuery
            If NumeroDocumento > 0 Then
                NumeroDocumento = fIdentity()
            End If
            ' The connection is closed only after fIdentity, because @@IDENTITY belongs to the
            ' session that ran the insert.
            conn.Close()
            ' Items are written under the number just obtained, from the rows currently in the
            ' grid.
            Call GravaItens(NumeroDocumento)

            Return NumeroDocumento
        Catch ex As Exception
            conn.Close()
            If NumeroDocumento > 0 Then
                Try
                    DeletaRegistro(NumeroDocumento)
                Catch
                    conn.Close()
                End Try
            End If
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Reads the last identity value produced on the open connection. If there is none, the value
    ''' is null and Integer.Parse of an empty text throws, so -99 is returned.
    ''' </summary>
    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet
            Dim daIdentity As New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            daIdentity.Fill(ds)
            Return Integer.Parse(ds.Tables(0).Rows(0)(0).ToString())
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Inserts one item row per grid row under the given slip number. The INSERT has no column
    ''' list, so the table's columns must be in the order numero_guia, tributo, quantidade, valor.
    ''' </summary>
    Public Sub GravaItens(ByVal NumeroGuia As Integer)

        For Each row As DataGridViewRow In FrmReceitas_Diretas.GridItens.Rows

            Dim cmd As New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_receitas_diretas_tributos values(@numero_guia,@tributo,@quantidade,@valor)"
            cmd.Parameters.Add("@numero_guia", SqlDbType.Int).Value = NumeroGuia
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = row.Cells("tributo").Value
            cmd.Parameters.Add("@quantidade", SqlDbType.Int).Value = row.Cells("quantidade").Value
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = row.Cells("valor").Value

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()
        Next
    End Sub
    ''' <summary>
    ''' Permanently removes a slip header and then its items, both through the one connection opened
    ''' here. ExclusaoGuia only marks a slip as cancelled.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal numero_guia As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.CommandText = "delete from tb_receitas_diretas WHERE numero_guia = " & numero_guia
        cmd.ExecuteNonQuery()

        cmd.CommandText = "delete from tb_receitas_diretas_tributos WHERE numero_guia = " & numero_guia
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Resets the form and fills it with a saved slip. A missing slip makes Rows(0) throw, and the
    ''' exception reaches the caller because there is no handler here.
    ''' </summary>
    Public Sub Carregar(ByVal numero_guia As Integer)

        Limpar()

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_receitas_diretas where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.Int).Value = numero_guia
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)

        FrmReceitas_Diretas.TxtGuia.Text = row("numero_guia").ToString
        ' CarregaItens takes the year from this field to name the items, so the date must be
        ' filled before the items are loaded.
        FrmReceitas_Diretas.TxtDataEmissao.Value = row("data_emissao")
        FrmReceitas_Diretas.TxtContribuinte.Text = row("contribuinte").ToString
        FrmReceitas_Diretas.CmbContribuinte.SelectedValue = CInt(Val(row("contribuinte").ToString))
        FrmReceitas_Diretas.TxtValorTotal.Text = row("valor_total").ToString
        FrmReceitas_Diretas.TxtDescricao.Text = row("descricao").ToString
        FrmReceitas_Diretas.CmbBanco.SelectedValue = CInt(Val(row("id_banco").ToString))


        Call CarregaItens(numero_guia)

    End Sub
    ''' <summary>
    ''' Binds CmbBanco to all bank accounts, with the id as the value. SQL string concatenation
    ''' turns the whole display text into NULL when banco, agencia or descricao is NULL.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmReceitas_Diretas

                .CmbBanco.DataSource = ds.Tables(0).DefaultView
                .CmbBanco.DisplayMember = "nomeadd"
                .CmbBanco.ValueMember = "id"

            End With
        Catch ex As Exception
            MsgBox("Erro ao carregar os bancos: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the saved items of a slip. Cells are added in the order code,
    ''' description, quantity, value, the same order AdicionaItem uses.
    ''' </summary>
    Public Sub CarregaItens(ByVal numero_guia As Integer)

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_receitas_diretas_tributos where numero_guia = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
        da.Fill(ds)

        FrmReceitas_Diretas.GridItens.Rows.Clear()

        For Each row As DataRow In ds.Tables(0).Rows

            Dim item As New DataGridViewRow
            Dim c0 As DataGridViewCell = New DataGridViewTextBoxCell() : c0.Value = row("tributo").ToString : item.Cells.Add(c0)
            ' Descriptions come from the tax table of the slip's emission year, not WkExercicio. A
            ' tax missing in that year shows an empty description.
            Dim c1 As DataGridViewCell = New DataGridViewTextBoxCell() : c1.Value = BuscaNomeTributo(row("tributo"), Year(FrmReceitas_Diretas.TxtDataEmissao.Text)) : item.Cells.Add(c1)
            Dim c2 As DataGridViewCell = New DataGridViewTextBoxCell() : c2.Value = row("quantidade").ToString : item.Cells.Add(c2)
            Dim c3 As DataGridViewCell = New DataGridViewTextBoxCell() : c3.Value = row("valor").ToString : item.Cells.Add(c3)
            FrmReceitas_Diretas.GridItens.Rows.Add(item)
            item = Nothing

        Next

    End Sub
    ''' <summary>
    ''' Appends one unbound row with typed values. The other methods find these cells by the column
    ''' names tributo, quantidade and valor.
    ''' </summary>
    Public Sub AdicionaItem(ByVal tributo As Integer, ByVal descricao As String, ByVal quantidade As Integer, ByVal valor As Decimal)

        Dim item As New DataGridViewRow
        Dim c0 As DataGridViewCell = New DataGridViewTextBoxCell() : c0.Value = tributo : item.Cells.Add(c0)
        Dim c1 As DataGridViewCell = New DataGridViewTextBoxCell() : c1.Value = descricao : item.Cells.Add(c1)
        Dim c2 As DataGridViewCell = New DataGridViewTextBoxCell() : c2.Value = quantidade : item.Cells.Add(c2)
        Dim c3 As DataGridViewCell = New DataGridViewTextBoxCell() : c3.Value = valor : item.Cells.Add(c3)
        FrmReceitas_Diretas.GridItens.Rows.Add(item)
        item = Nothing


    End Sub
    ''' <summary>
    ''' Returns the description of a tax for the given year, or "" when the tax is absent, because
    ''' Rows(0) then throws and is caught.
    ''' </summary>
    Public Function BuscaNomeTributo(ByVal Tributo As Integer, ByVal exercicio As Integer)
        Try
            Dim descricao As String = ""
            Dim Ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select descricao from tb_tributos where exercicio = @exercicio and sistema = 66 and tributo = @tributo", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)

            If Not Convert.IsDBNull(row("descricao")) Then
                descricao = row("descricao").ToString
            End If


            Return descricao
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Lists the slips that are not cancelled, with emission dates within the range, optionally for
    ''' one taxpayer, and binds them to the given grid.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)

        ' Declara as variaveis
        Try
            Dim ds As New DataSet

            Dim dataf As String = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 3) & Mid(datafinal, 1, 2)

            Dim strSQL As String
            If contribuinte = "" Then
                strSQL = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.contribuinte,tb2.nome,tb1.valor_total FROM tb_receitas_diretas as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo  where tb1.data_emissao BETWEEN @datainicial and @datafinal and data_exclusao is null order by tb1.data_emissao"
            Else

                strSQL = "SELECT tb1.numero_guia,tb1.data_emissao,tb1.contribuinte,tb2.nome,tb1.valor_total FROM tb_receitas_diretas as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte = tb2.codigo  where tb1.data_emissao BETWEEN @datainicial and @datafinal and contribuinte = @contribuinte and data_exclusao is null order by tb1.data_emissao"
            End If
            Dim cmd As New SqlClient.SqlCommand(strSQL, conn)
            ' A date text in dd/mm/yyyy form becomes yyyy/mm/dd. Mid from position 7 takes the
            ' year, Mid(3,4) takes the slash, month and slash, and Mid(1,2) takes the day.
            cmd.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            cmd.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                cmd.Parameters.Add("@contribuinte", SqlDbType.VarChar).Value = contribuinte
            End If

            ' Tenta executar
            Try

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da As New SqlClient.SqlDataAdapter(cmd)

                ' Constraint checks are switched off before Fill, so Fill does not reject rows
                ' over schema constraints on the joined result.
                ds.EnforceConstraints = False
                da.Fill(ds)

                ' Captura erro
            Catch myerror As OleDb.OleDbException
                Throw New Exception("Erro BD : " & myerror.Message)

            Catch ex As Exception
                ' Errors from the query are shown to the user. The Finally block still closes the
                ' connection.
                MsgBox(ex.Message)
            Finally
                ' Fecha conexao
                conn.Close()
                cmd.Dispose()
            End Try

            ' Plota grid
            grid.DataSource = ds
            ' Binding and column widths are applied by position, so they follow the column order
            ' of the SELECT.
            grid.DataMember = ds.Tables(0).ToString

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
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes one paid receivable detail row for each saved item of the slip, using the year and
    ''' month of vencimento and parcel 1. Retorno keeps only the last item's result, and a slip with
    ''' no items returns "".
    ''' </summary>
    Public Function GravaItensSeq(ByVal numero_guia As Integer, ByVal vencimento As Date)


        Dim Retorno As String = ""

        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter("Select * from tb_receitas_diretas_tributos where numero_guia = @numero_guia", conn)
            da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' Year and month taken from vencimento form the ano and mes key that
                ' VerificaPagamento and DeletaFinanSeq later match.
                Retorno = objGeral.GravarFinanceiroSeqPago(66, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, row("tributo").ToString, vencimento, vencimento, row("valor").ToString, row("valor").ToString, 0, 0, 0, 0, 0)
            Next

            Return Retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Creates one receivable header row per group of detail rows for the slip, summing their
    ''' values. For example, items of 10,00 and 5,00 with the same year, month, parcel and due date
    ''' give one header of 15,00. The detail rows must already exist, or nothing is written.
    ''' </summary>
    Public Function GravaFinan(ByVal contribuinte As Integer, ByVal numero_guia As Integer)


        Dim Retorno As String = ""
        Dim CodigoBarras As Integer
        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,vencimento,sum(valor) as valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema group by sistema,seqsistema,ano,mes,parcela,vencimento", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.VarChar, 14).Value = 66
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' Each header row gets its own number from BuscaNossoNumero.
                CodigoBarras = objGeral.BuscaNossoNumero
                objGeral.GravarFinanceiro(contribuinte, 66, numero_guia, row("ano").ToString, row("mes").ToString, row("parcela").ToString, 0, 0, row("valor").ToString, row("vencimento").ToString, CodigoBarras)
            Next

            ' Retorno is never changed, so success always returns "" and any failure returns
            ' "Erro".
            Return Retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Like GravaItensSeq, but writes unpaid detail rows through GravarFinanceiroSeq. They use the
    ''' same sistema, slip number, year, month and parcel 1 key that GravaFinan groups on and
    ''' DeletaFinanSeq joins on.
    ''' </summary>
    Public Function GravaFinanSeq(ByVal numero_guia As Integer, ByVal vencimento As Date)

        Dim Retorno As String = ""

        Dim ds As New DataSet
        Dim da As SqlClient.SqlDataAdapter
        Try
            da = New SqlClient.SqlDataAdapter("Select * from tb_receitas_diretas_tributos where numero_guia = @numero_guia", conn)
            da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.VarChar, 14).Value = numero_guia
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                Retorno = objGeral.GravarFinanceiroSeq(66, numero_guia, Year(vencimento), Month(vencimento), 1, 0, 0, row("tributo").ToString, row("valor").ToString, vencimento)
            Next

            Return Retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
