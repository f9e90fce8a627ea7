''' <summary>
''' Loads contribuintes and sistemas into FrmExclusaoDivida's combo boxes, searches
''' tb_inclusao_divida into the form's grid, and removes a debt identified by sistema, seqsistema,
''' ano, mes, parcela, cddivida and cdsubdivida. Before removal, SalvaDadosExcluidos copies the
''' matching tb_inclusao_divida and tb_cadastro_financeiro_seq rows into the tb_exclusao_divida
''' tables, taking the due date from BuscaVencimento. ExcluiDividas then deletes the debt from three
''' tables in one transaction. SalvaDadosExcluidos only finds rows if it runs before ExcluiDividas,
''' because the delete removes the rows it reads. All members share the connection conn: each opens
''' it only when it is closed and closes it when done, so one member's close does not break the next
''' call. VerificaEncerramento and VerificaPagamento read tb_cadastro_financeiro for the same key
''' and return Boolean or DBNull.
''' </summary>
Public Class dbExclusao_Divida
    Public Sub AlimentaContribuinte()

        Try

            ' Only contribuintes whose dt_exclusao is null are listed, ordered by name; if
            ' anything throws, the combo keeps whatever it was bound to before.
            Dim Adapter As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            Adapter.Fill(ds)
            ' Binding to the view with ValueMember codigo makes the combo's SelectedValue the
            ' contribuinte code, while the user sees only the name.
            FrmExclusaoDivida.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExclusaoDivida.CmbContribuinte.DisplayMember = "nome"
            FrmExclusaoDivida.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Counts tb_contribuinte rows with this code and returns "Erro" when there are none, otherwise
    ''' an empty string; the return type is Object because the function declares none.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Integer)
        Dim comando As New SqlClient.SqlCommand("", conn)
        Dim valor As Integer
        ' codigo is an Integer, so the text appended to the query is only the number's digits.
        comando.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        comando.Connection = conn
        ' The connection is opened only if closed and is closed again right after the count,
        ' leaving it closed for the next caller.
        If conn.State = ConnectionState.Closed Then conn.Open()
        valor = comando.ExecuteScalar
        conn.Close()
        If valor = 0 Then
            Return "Erro" ' não achou
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Resets every search and input field on FrmExclusaoDivida; SelectedIndex -1 leaves both
    ''' combos with no selection rather than their first item.
    ''' </summary>
    Public Sub Limpar()
        With FrmExclusaoDivida
            .TxtContribuinte.Clear()
            .CmbSistema.SelectedIndex = -1
            .CmbContribuinte.SelectedIndex = -1
            .TxtAno.Clear()
            .TxtCadastro.Clear()
            .TxtCodDivida.Clear()
            .TxtCodSubDivida.Clear()
            .TxtMes.Clear()
            .TxtParcela.Clear()
            .txtobservacao.Clear()
        End With
    End Sub
    Public Sub AlimentaSistema()
        Try

            ' Each item shows as "codigo - descricao", for example code 3 gives "3 - " followed by
            ' the description, while SelectedValue stays the bare code.
            Dim Adapter As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(255))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            Adapter.Fill(ds)
            FrmExclusaoDivida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExclusaoDivida.CmbSistema.DisplayMember = "coluna12"
            FrmExclusaoDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds the search from whichever filters are non-empty, then fills GridItens one row per
    ''' match; an empty string means that filter is not applied.
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, ano As String, mes As String, parcela As String, coddivida As String, codsubdivida As String)
        Dim ChkSeleciona As DataGridViewCheckBoxCell
        Dim dsSQL As New DataSet
        Dim DtSQl As String = "SELECT id, data_inclusao, CAST (contribuinte AS VARCHAR) + ' - ' + CAST (nome AS VARCHAR(255)) AS contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor FROM tb_inclusao_divida TBID LEFT JOIN tb_contribuinte TBC ON TBID.contribuinte = TBC.codigo WHERE not data_inclusao is null"
        ' Each non-empty filter adds one AND clause; with contribuinte "15" and mes "3" the query
        ' ends with " and contribuinte = @contribuinte and mes = @mes", and with all eight empty
        ' every row with a data_inclusao is returned.
        If contribuinte <> "" Then
            DtSQl = DtSQl & " and contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            DtSQl = DtSQl & " and sistema = @sistema"
        End If
        If cadastro <> "" Then
            DtSQl = DtSQl & " and seqsistema = @cadastro"
        End If
        If ano <> "" Then
            DtSQl = DtSQl & " and ano = @ano"
        End If
        If mes <> "" Then
            DtSQl = DtSQl & " and mes = @mes"
        End If
        If parcela <> "" Then
            DtSQl = DtSQl & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            DtSQl = DtSQl & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            DtSQl = DtSQl & " and cdsubdivida = @codsubdivida"
        End If
        Try
            ' Parameters are added under exactly the same conditions as the clauses above; every
            ' @name in the query needs a matching parameter, so the two blocks must be changed
            ' together.
            Dim Adapter As New SqlClient.SqlDataAdapter(DtSQl, conn)
            If contribuinte <> "" Then
                ' The string is stored in a BigInt parameter and converted only when Fill
                ' executes, so non-numeric input such as "abc" throws there and lands in the Catch
                ' below.
                Adapter.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            End If
            If sistema <> "" Then
                Adapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            End If
            If cadastro <> "" Then
                Adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If
            If ano <> "" Then
                Adapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If
            If mes <> "" Then
                Adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If
            If parcela <> "" Then
                Adapter.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If
            If coddivida <> "" Then
                Adapter.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If
            If codsubdivida <> "" Then
                Adapter.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If
            Adapter.Fill(dsSQL)
            ' The grid is cleared after Fill succeeds, and also when the search fails, so failed
            ' searches leave no previous results on screen.
            FrmExclusaoDivida.GridItens.Rows.Clear()
            ' Cells are added in a fixed order: selection box, id, date, contribuinte, sistema,
            ' cadastro, ano, mes, parcela, cddivida, cdsubdivida, valor. That is twelve cells,
            ' which must line up with the grid's columns.
            For Each linha As DataRow In dsSQL.Tables(0).Rows

                Dim row As New DataGridViewRow
                ' The first cell is a checkbox starting unchecked, used to select the row.
                ChkSeleciona = New DataGridViewCheckBoxCell
                ChkSeleciona.Value = False
                row.Cells.Add(ChkSeleciona)

                'id 
                Dim dgvID As New DataGridViewTextBoxCell
                dgvID.Value = linha.Item("id").ToString()
                row.Cells.Add(dgvID)

                Dim dgvdata As New DataGridViewTextBoxCell
                ' The WHERE clause excludes null data_inclusao, so this conversion always has a
                ' value; only the date part is shown.
                dgvdata.Value = Convert.ToDateTime(linha.Item("data_inclusao")).ToShortDateString
                row.Cells.Add(dgvdata)
                'contribuinte 
                Dim dgvcontribuinte As New DataGridViewTextBoxCell
                ' The query already joins code and name as "codigo - nome"; because of the LEFT
                ' JOIN a code with no tb_contribuinte row gives a null name, so in SQL Server the
                ' whole text is null and the cell shows empty.
                dgvcontribuinte.Value = linha.Item("contribuinte").ToString()
                row.Cells.Add(dgvcontribuinte)
                'sistema
                Dim dgvsistema As New DataGridViewTextBoxCell
                dgvsistema.Value = linha.Item("sistema").ToString()
                row.Cells.Add(dgvsistema)
                'cadastro
                Dim dgvcadastro As New DataGridViewTextBoxCell
                dgvcadastro.Value = linha.Item("seqsistema").ToString()
                row.Cells.Add(dgvcadastro)

                'ano 
                Dim dgvano As New DataGridViewTextBoxCell
                dgvano.Value = linha.Item("ano").ToString()
                row.Cells.Add(dgvano)
                'mes 
                Dim dgvmes As New DataGridViewTextBoxCell
                dgvmes.Value = linha.Item("mes").ToString()
                row.Cells.Add(dgvmes)

                'parcela 
                Dim dgvparcela As New DataGridViewTextBoxCell
                dgvparcela.Value = linha.Item("parcela").ToString()
                row.Cells.Add(dgvparcela)
                'cddivida 
                Dim dgvcddivida As New DataGridViewTextBoxCell
                dgvcddivida.Value = linha.Item("cddivida").ToString()
                row.Cells.Add(dgvcddivida)
                'cdsubdivida
                Dim dgvcdsubdivida As New DataGridViewTextBoxCell
                dgvcdsubdivida.Value = linha.Item("cdsubdivida").ToString()
                row.Cells.Add(dgvcdsubdivida)
                'valor
                Dim dgvvalor As New DataGridViewTextBoxCell
                dgvvalor.Value = linha.Item("valor").ToString()
                row.Cells.Add(dgvvalor)

                FrmExclusaoDivida.GridItens.Rows.Add(row)
                row = Nothing
            Next
        Catch ex As Exception
            FrmExclusaoDivida.GridItens.Rows.Clear()
            ' The message includes the exception text, so conversion and database errors are both
            ' shown to the user.
            MsgBox("Erro na consulta: " & ex.Message)
        End Try
    End Sub
    Public Sub ExcluiDividas(sistema As String, cadastro As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String)
        Dim comando As New SqlClient.SqlCommand("", conn)
        comando.Dispose()
        ' The seven parameters are added once and reused by all three DELETE statements below,
        ' which only change CommandText and use the same parameter names.
        comando.CommandText = "DELETE FROM tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
        comando.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        comando.Parameters.Add("@parcela", SqlDbType.BigInt).Value = parcela
        comando.Parameters.Add("@cddivida", SqlDbType.BigInt).Value = cddivida
        comando.Parameters.Add("@cdsubdivida", SqlDbType.BigInt).Value = cdsubdivida
        comando.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Try
            ' The three deletes share one transaction: tb_cadastro_financeiro_seq first, then
            ' tb_cadastro_financeiro, then tb_inclusao_divida.
            comando.Transaction = conn.BeginTransaction()
            comando.ExecuteNonQuery()
            comando.CommandText = "DELETE FROM tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            comando.ExecuteNonQuery()
            comando.CommandText = "DELETE FROM tb_inclusao_divida where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            comando.ExecuteNonQuery()
            ' Only after all three deletes succeed are the changes committed together.
            comando.Transaction.Commit()
        Finally
            ' Closing the connection with the transaction still uncommitted rolls it back, so an
            ' error in any delete undoes the earlier ones; the exception itself is not caught here
            ' and reaches the caller.
            conn.Close()
            comando.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Copies the debt's rows into the exclusion tables before deletion. It returns an empty string
    ''' on success and a fixed error message on any failure. Each INSERT runs on its own, outside a
    ''' transaction, so an error partway keeps the rows already inserted.
    ''' </summary>
    Public Function SalvaDadosExcluidos(sistema As String, cadastro As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String, observacao As String)
        Dim Exclusao_Divida As New DataSet
        Dim Exclusao_Divida_seq As New DataSet
        Try
            ' Values arrive as strings and are converted to the declared SQL types when Fill runs,
            ' so a non-numeric value throws and returns the error message.
            Dim Adapter As New SqlClient.SqlDataAdapter("select * from tb_inclusao_divida where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida", conn)
            Adapter.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            Adapter.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Adapter.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Adapter.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Adapter.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Adapter.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Adapter.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Adapter.Fill(Exclusao_Divida)
            ' One tb_exclusao_divida row is written per matching tb_inclusao_divida row; if none
            ' match, nothing is inserted here and the method continues.
            For Each Linha As DataRow In Exclusao_Divida.Tables(0).Rows
                Dim comando As New SqlClient.SqlCommand("INSERT INTO tb_exclusao_divida (data, hora, usuario, data_inclusao, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, observacao, vencimento) VALUES (@data, @hora, @usuario, @data_inclusao, @contribuinte, @sistema, @cadastro, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @observacao, @vencimento)", conn)
                ' The exclusion date is today's date with no time part; hora and usuario are
                ' copied from the source row, not taken from the current session.
                comando.Parameters.Add("@data", SqlDbType.Date).Value = Now.Date()
                comando.Parameters.Add("@hora", SqlDbType.VarChar).Value = Linha.Item("hora").ToString()
                comando.Parameters.Add("@usuario", SqlDbType.VarChar).Value = Linha.Item("usuario").ToString()
                ' The source date goes in as text and is converted to Date when the command
                ' executes.
                comando.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Linha.Item("data_inclusao").ToString()
                comando.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = Linha.Item("contribuinte").ToString()
                comando.Parameters.Add("@sistema", SqlDbType.BigInt).Value = Linha.Item("sistema").ToString()
                comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = Linha.Item("seqsistema").ToString()
                comando.Parameters.Add("@ano", SqlDbType.Int).Value = Linha.Item("ano").ToString()
                comando.Parameters.Add("@mes", SqlDbType.Int).Value = Linha.Item("mes").ToString()
                comando.Parameters.Add("@parcela", SqlDbType.Int).Value = Linha.Item("parcela").ToString()
                comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = Linha.Item("cddivida").ToString()
                comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = Linha.Item("cdsubdivida").ToString()
                comando.Parameters.Add("@valor", SqlDbType.Decimal).Value = Linha.Item("valor").ToString()
                ' The observation is the caller's text and is the same for every row copied.
                comando.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
                ' The due date is looked up with the caller's key, not the row's, and comes back
                ' as DBNull when none is found. BuscaVencimento opens and closes conn itself, so
                ' the state check below reopens it.
                comando.Parameters.Add("@vencimento", SqlDbType.Date).Value = BuscaVencimento(sistema, cadastro, ano, mes, parcela, cddivida, cdsubdivida)
                comando.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                comando.ExecuteNonQuery()
                ' The connection is closed after each insert, so each loop pass reopens it.
                conn.Close()
            Next

            ' Second stage: the same key selects the tb_cadastro_financeiro_seq rows, which are
            ' copied as they are into tb_exclusao_divida_seq.
            Dim Adapter1 As New SqlClient.SqlDataAdapter("select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida", conn)
            Adapter1.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            Adapter1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            Adapter1.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Adapter1.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Adapter1.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Adapter1.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Adapter1.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            Adapter1.Fill(Exclusao_Divida_seq)
            For Each rows As DataRow In Exclusao_Divida_seq.Tables(0).Rows
                Dim comando1 As New SqlClient.SqlCommand("INSERT INTO tb_exclusao_divida_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, tributo) VALUES (@sistema, @cadastro, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @vencimento, @tributo)", conn)
                comando1.Parameters.Add("@sistema", SqlDbType.BigInt).Value = rows.Item("sistema").ToString()
                comando1.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = rows.Item("seqsistema").ToString()
                comando1.Parameters.Add("@ano", SqlDbType.Int).Value = rows.Item("ano").ToString()
                comando1.Parameters.Add("@mes", SqlDbType.Int).Value = rows.Item("mes").ToString()
                comando1.Parameters.Add("@parcela", SqlDbType.Int).Value = rows.Item("parcela").ToString()
                comando1.Parameters.Add("@cddivida", SqlDbType.Int).Value = rows.Item("cddivida").ToString()
                comando1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = rows.Item("cdsubdivida").ToString()
                comando1.Parameters.Add("@valor", SqlDbType.Decimal).Value = rows.Item("valor").ToString()
                ' Unlike the first stage, vencimento here is copied from each source row, not
                ' looked up.
                comando1.Parameters.Add("@vencimento", SqlDbType.Date).Value = rows.Item("vencimento").ToString
                comando1.Parameters.Add("@tributo", SqlDbType.VarChar).Value = rows.Item("tributo").ToString()
                comando1.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                comando1.ExecuteNonQuery()
                conn.Close()
            Next
            ' Reached only after both copy loops finish; zero matching rows in either table still
            ' counts as success.
            Return ""
        Catch ex As Exception
            ' The connection is closed only if still open, since a failure can happen either while
            ' it is open or after a loop pass closed it.
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return "Erro na Exclusão - Contate o Suporte técnico informando o erro: 933"
        End Try


    End Function
    ''' <summary>
    ''' Returns the due date as Object. If no row matches, ExecuteScalar gives Nothing and DBNull
    ''' is returned, so the due date is stored as null. Errors return DBNull.
    ''' </summary>
    Public Function BuscaVencimento(sistema As String, cadastro As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String)
        ' The key values are strings converted when the command runs, so a non-numeric value ends
        ' in the Catch and returns DBNull.
        Dim comando As New SqlClient.SqlCommand("", conn)

        Try
            comando.CommandText = "Select vencimento from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            comando.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim ValVencimento As Object = comando.ExecuteScalar
            ' The connection is closed before returning, so callers that need it must reopen it,
            ' as SalvaDadosExcluidos does.
            conn.Close()
            Return If(ValVencimento, DBNull.Value)
        Catch ex As Exception

            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return DBNull.Value
        End Try

    End Function
    ''' <summary>
    ''' Gives one of three results. False when no row matches or data_inscricao_divida is null or
    ''' later than CadSis.WkEncerrado.Value. True when it is on or before that value. DBNull on
    ''' error, so callers must test for DBNull before using the result as Boolean.
    ''' </summary>
    Public Function VerificaEncerramento(sistema As String, cadastro As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String)
        ' The key parameters are converted to numbers when the command runs; any conversion or
        ' database error yields DBNull.
        Dim comando As New SqlClient.SqlCommand("", conn)


        Try
            comando.CommandText = "Select data_inscricao_divida from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            comando.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' If() turns the Nothing of a missing row into DBNull, so a missing row and a null
            ' date both return False here.
            If IsDBNull(If(comando.ExecuteScalar, DBNull.Value)) Then
                conn.Close()
                Return False
            End If
            ' The query is executed a second time to get the date itself, which is compared with
            ' CadSis.WkEncerrado.Value; a date equal to that value returns True.
            If CDate(comando.ExecuteScalar) > CadSis.WkEncerrado.Value Then
                conn.Close()
                Return False
            Else
                conn.Close()
                Return True
            End If

        Catch ex As Exception
            ' Closed only when still open, because an error can occur before or after the open
            ' above.
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return DBNull.Value
        End Try
    End Function
    ''' <summary>
    ''' True when pagamento holds any value, False when it is null or no row matches, DBNull on
    ''' error.
    ''' </summary>
    Public Function VerificaPagamento(sistema As String, cadastro As String, ano As String, mes As String, parcela As String, cddivida As String, cdsubdivida As String)
        ' Only the presence of a pagamento value is checked, not what it holds.
        Dim comando As New SqlClient.SqlCommand("", conn)

        Try
            comando.CommandText = "Select pagamento from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @cadastro and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida"
            comando.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            comando.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            comando.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            comando.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            comando.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            comando.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            comando.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' If() maps the Nothing of a missing row to DBNull, so one IsDBNull test covers both
            ' no row and a null pagamento.
            If IsDBNull(If(comando.ExecuteScalar, DBNull.Value)) Then
                conn.Close()
                Return False

            Else
                conn.Close()
                Return True

            End If
        Catch ex As Exception
            If conn.State <> ConnectionState.Closed Then conn.Close()
            Return DBNull.Value
        End Try
    End Function
End Class
