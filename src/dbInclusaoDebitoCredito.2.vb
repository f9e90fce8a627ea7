''' <summary>
''' Backs the debit/credit entry form: it fills the form's combo boxes and grid from the database,
''' and inserts, updates, deletes and reads rows of tb_controle_debito_credito. All methods share
''' the module-level connection conn. Each command method opens conn only when it is closed and
''' closes it afterwards, so the methods can be called in any order. Carregar is the single place
''' that copies a stored row into FrmInclusaoDebitoCredito. Limpar runs first inside it, and the
''' four Move methods only choose an id and hand it to Carregar. Gravar and Atualizar report failure
''' by returning 0 instead of throwing, and ObterUltimoID and VerificaRegistroFinalizado return -1
''' instead.
''' </summary>
Public Class dbInclusaoDebitoCredito
    ''' <summary>
    ''' Returns the contribuinte code linked to a registration, or 0 when no row matches. The
    ''' function's return value starts at 0, so the "not found" case needs no extra branch. When a
    ''' row is found, the column's string is converted implicitly to Integer on assignment.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double) As Integer
        BuscaContribuinteCadastro = 0

        Dim ds As New DataSet
        Dim dr As DataRow
        Dim adp As SqlClient.SqlDataAdapter
        Dim sql As String = ""

        ' Sistema 2 is looked up in tb_cadastro_iptu, filtered by the global WkExercicio as well
        ' as the registration number. Every other sistema is looked up in tb_cadastro_financeiro
        ' by the sistema/seqsistema pair.
        If sistema = 2 Then
            adp = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            adp.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            adp.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            adp = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            adp.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            adp.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        ' Fill opens and closes conn by itself when it is closed, so no explicit Open is needed
        ' here.
        adp.Fill(ds)

        ' Only the first returned row is used. Any further matches are ignored.
        If ds.Tables(0).Rows.Count > 0 Then
            dr = ds.Tables(0).Rows(0)
            BuscaContribuinteCadastro = dr("contribuinte").ToString
        End If

    End Function

    ''' <summary>
    ''' Binds every contribuinte that has no dt_exclusao to the form's combo, sorted by name. The
    ''' combo shows nome, and SelectedValue yields codigo. Errors are shown in a message box rather
    ''' than passed on.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            My.Forms.FrmInclusaoDebitoCredito.cmbContribuinte.DataSource = ds.Tables(0).DefaultView
            My.Forms.FrmInclusaoDebitoCredito.cmbContribuinte.DisplayMember = "nome"
            My.Forms.FrmInclusaoDebitoCredito.cmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Public Sub AlimentaSistema()

        Try

            Dim strSQL As String = ""
            ' When wkUsuarioAgua is "Sim", the list is limited to sistema codes 1 and 6. Otherwise
            ' every row of tb_sistemas is offered.
            If wkUsuarioAgua = "Sim" Then

                ' The casts build one display column; for example, code 3 with description "X" is
                ' shown as "3 - X". Because ValueMember stays codigo, Carregar can select an item
                ' by its code.
                strSQL = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                strSQL = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            Dim da As New SqlClient.SqlDataAdapter(strSQL, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            My.Forms.FrmInclusaoDebitoCredito.cmbSistema.DataSource = ds.Tables(0).DefaultView
            My.Forms.FrmInclusaoDebitoCredito.cmbSistema.DisplayMember = "coluna12"
            My.Forms.FrmInclusaoDebitoCredito.cmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no contribuinte with this code exists, and an empty string otherwise.
    ''' Callers test the text, not a Boolean. The code is sent as Float because the parameter is a
    ''' Double.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double) As String
        Dim cmd = New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim valor As Integer = cmd.ExecuteScalar
        conn.Close()
        If valor = 0 Then
            BuscaContribuinte = "Erro"
        Else
            BuscaContribuinte = ""
        End If
    End Function
    ''' <summary>
    ''' Resets every input on the form to empty or to no selection. The only exception is the
    ''' operation date, which is set to today's short date. Carregar calls this first, so fields
    ''' that are null in the database are not left holding the previous record's values.
    ''' </summary>
    Public Sub Limpar()
        With My.Forms.FrmInclusaoDebitoCredito
            .txtID.Clear()
            .txtDataOperacao.Text = Date.Now.ToShortDateString()
            .cmbTipo.SelectedIndex = -1
            .txtContribuinte.Clear()
            .cmbContribuinte.SelectedIndex = -1
            .cmbSistema.SelectedIndex = -1
            .txtCadastro.Clear()
            .txtAno.Clear()
            .txtMes.Clear()
            .txtParcela.Clear()
            .txtCodDivida.Clear()
            .txtCodSubDivida.Clear()
            .txtNossoNumero.Clear()
            .txtVencimento.Clear()
            .txtPagamento.Clear()
            .txtDtCredito.Clear()
            .txtValor.Clear()
            .txtValorPago.Clear()
            .txtValorCredito.Clear()
            .txtObservacao.Clear()
        End With
    End Sub
    ''' <summary>
    ''' Inserts one row and returns ExecuteNonQuery's affected-row count, which is 1 on success.
    ''' Despite the variable name, this is not a generated id. Any exception, including a pagamento
    ''' or credito string that cannot become a date, closes conn and returns 0. This lets callers
    ''' treat 0 as failure.
    ''' </summary>
    Public Function Gravar(ByVal credito_debito As String, _
                           ByVal contribuinte As Long, ByVal sistema As Integer, ByVal seqsistema As Long, _
                           ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, _
                           ByVal cddivida As Integer, ByVal cdsubdivida As Integer, _
                           ByVal nossonumero As String, ByVal vencimento As Date, ByVal pagamento As String, ByVal credito As String, _
                           ByVal valor_original As Decimal, ByVal valor_pago As Decimal, ByVal valor_diferenca As Decimal, _
                           ByVal observacao As String) As Integer
        Try
            Dim IDdoCodigoGerado As Integer = 0

            Dim cmd = New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "INSERT INTO tb_controle_debito_credito
                              (id_header_importa, seq_arquivo, credito_debito, data_operacao, usuario, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, nossonumero, vencimento_original, pagamento, credito, valor_original, valor_pago, valor_diferenca, vencimento, observacao)
                              VALUES
                              (@id_header_importa, @seq_arquivo, @credito_debito, @data_operacao, @usuario, @contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @nossonumero, @vencimento_original, @pagamento, @credito, @valor_original, @valor_pago, @valor_diferenca, @vencimento, @observacao)"
            ' Rows entered through this form always get id_header_importa and seq_arquivo set to
            ' 0.
            cmd.Parameters.Add("@id_header_importa", SqlDbType.BigInt).Value = 0
            cmd.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@credito_debito", SqlDbType.VarChar).Value = credito_debito
            ' data_operacao and usuario come from the clock and the global WkCodUsuario, not from
            ' the caller.
            cmd.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' An empty string or Nothing is stored as NULL. In Visual Basic, Nothing compares
            ' equal to "", so both tests catch the same values.
            If nossonumero = "" Or nossonumero = Nothing Then
                cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            End If
            ' The single vencimento argument is written to both vencimento_original and vencimento
            ' (see the @vencimento parameter further down).
            cmd.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento
            ' pagamento and credito arrive as text, so a blank field can be stored as NULL. A
            ' non-blank value is converted to a date only when the command runs.
            If pagamento = "" Or pagamento = Nothing Then
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            End If
            If credito = "" Or credito = Nothing Then
                cmd.Parameters.Add("@credito", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            End If
            cmd.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            cmd.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            If conn.State = ConnectionState.Closed Then conn.Open()
            IDdoCodigoGerado = cmd.ExecuteNonQuery
            conn.Close()
            Gravar = IDdoCodigoGerado
        Catch ex As Exception
            conn.Close()
            Gravar = 0
        End Try
    End Function
    ''' <summary>
    ''' Overwrites every column of the row with the given id and returns the affected-row count.
    ''' That count is 0 when the id does not exist or when any exception occurs. The null handling
    ''' for nossonumero, pagamento and credito is the same as in Gravar.
    ''' </summary>
    Public Function Atualizar(ByVal id As Integer, ByVal credito_debito As String,
                           ByVal contribuinte As Long, ByVal sistema As Integer, ByVal seqsistema As Long,
                           ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer,
                           ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                           ByVal nossonumero As String, ByVal vencimento As Date, ByVal pagamento As String, ByVal credito As String,
                           ByVal valor_original As Decimal, ByVal valor_pago As Decimal, ByVal valor_diferenca As Decimal,
                           ByVal observacao As String) As Integer
        Try
            Dim vaivalor As Integer = 0
            Dim cmd = New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "UPDATE tb_controle_debito_credito SET
                               id_header_importa = @id_header_importa, seq_arquivo = @seq_arquivo, credito_debito = @credito_debito, data_operacao = @data_operacao, usuario = @usuario, contribuinte = @contribuinte, sistema = @sistema, seqsistema = @seqsistema, ano = @ano, mes = @mes, parcela = @parcela,
                               cddivida = @cddivida, cdsubdivida = @cdsubdivida, nossonumero = @nossonumero, vencimento_original = @vencimento_original, pagamento = @pagamento, credito = @credito, valor_original = @valor_original, valor_pago = @valor_pago, valor_diferenca = @valor_diferenca, vencimento = @vencimento, observacao = @observacao
                               WHERE id = @id"
            cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            ' Saving an edit also resets id_header_importa and seq_arquivo to 0, and restamps
            ' data_operacao and usuario with the current time and user.
            cmd.Parameters.Add("@id_header_importa", SqlDbType.BigInt).Value = 0
            cmd.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = 0
            cmd.Parameters.Add("@credito_debito", SqlDbType.VarChar).Value = credito_debito
            cmd.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If nossonumero = "" Or nossonumero = Nothing Then
                cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            End If
            cmd.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento
            If pagamento = "" Or pagamento = Nothing Then
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            End If
            If credito = "" Or credito = Nothing Then
                cmd.Parameters.Add("@credito", SqlDbType.Date).Value = DBNull.Value
            Else
                cmd.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            End If
            cmd.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            cmd.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            If conn.State = ConnectionState.Closed Then conn.Open()
            vaivalor = cmd.ExecuteNonQuery
            conn.Close()
            Atualizar = vaivalor
        Catch ex As Exception
            conn.Close()
            Atualizar = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the largest id in the table. If the table is empty, MAX returns DBNull, which cannot
    ''' be converted to Integer; the exception is caught and -1 is returned. Any other error also
    ''' gives -1.
    ''' </summary>
    Public Function ObterUltimoID() As Int32
        Try
            Dim id As Integer = 0
            Dim cmd = New SqlClient.SqlCommand("SELECT MAX(id) FROM tb_controle_debito_credito", conn)
            If conn.State = ConnectionState.Closed Then conn.Open()
            id = cmd.ExecuteScalar()
            conn.Close()
            ObterUltimoID = id
        Catch ex As Exception
            ObterUltimoID = -1
        End Try
    End Function
    ''' <summary>
    ''' Deletes by id and returns the number of rows removed. That is 0 when the id is absent or
    ''' when an exception occurs.
    ''' </summary>
    Public Function Excluir(ByVal id As Integer) As Integer
        Try
            Dim vaivalor As Integer = 0
            Dim cmd = New SqlClient.SqlCommand("DELETE FROM tb_controle_debito_credito WHERE id = @id", conn)
            cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            If conn.State = ConnectionState.Closed Then conn.Open()
            vaivalor = cmd.ExecuteNonQuery
            conn.Close()
            Excluir = vaivalor
        Catch ex As Exception
            Excluir = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns 1 when the row exists and all five *_lancado columns are filled, and 0 when any of
    ''' them is null or the id is absent. Errors give -1, so callers must not treat every non-zero
    ''' result as true.
    ''' </summary>
    Public Function VerificaRegistroFinalizado(ByVal id As Integer) As Int32
        Try
            Dim id_DebitoCredito As Int32 = 0
            Dim cmd = New SqlClient.SqlCommand("SELECT COUNT(*) FROM tb_controle_debito_credito WHERE ano_lancado IS NOT NULL AND mes_lancado IS NOT NULL AND parcela_lancado IS NOT NULL AND cddivida_lancado IS NOT NULL AND cdsubdivida_lancado IS NOT NULL AND id = @id", conn)
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            If conn.State = ConnectionState.Closed Then conn.Open()
            id_DebitoCredito = cmd.ExecuteScalar
            conn.Close()
            VerificaRegistroFinalizado = id_DebitoCredito
        Catch ex As Exception
            VerificaRegistroFinalizado = -1
        End Try
    End Function
    ''' <summary>
    ''' Loads one row into the form. If the id does not exist, Rows(0) throws; the empty Catch
    ''' swallows it and the form stays cleared by Limpar.
    ''' </summary>
    Public Sub Carregar(ByVal id As Integer)
        Try
            Limpar()
            Dim ds As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_controle_debito_credito where id = @id", conn)
            adp.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            adp.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            With My.Forms.FrmInclusaoDebitoCredito
                .txtID.Text = dr("id").ToString
                .txtDataOperacao.Text = dr("data_operacao").ToString
                ' Tipo index 0 is used for "C". Any other value, including null, selects index 1.
                .cmbTipo.SelectedIndex = IIf(dr("credito_debito").ToString = "C", 0, 1)
                .txtContribuinte.Text = dr("contribuinte").ToString
                ' The selection works only if cmbSistema has already been bound by
                ' AlimentaSistema. With no matching codigo, nothing is selected.
                .cmbSistema.SelectedValue = dr("sistema").ToString
                .txtCadastro.Text = dr("seqsistema").ToString
                .txtAno.Text = dr("ano").ToString
                .txtMes.Text = dr("mes").ToString
                .txtParcela.Text = dr("parcela").ToString
                .txtCodDivida.Text = dr("cddivida").ToString
                .txtCodSubDivida.Text = dr("cdsubdivida").ToString
                .txtNossoNumero.Text = dr("nossonumero").ToString
                .txtVencimento.Text = dr("vencimento").ToString
                .txtPagamento.Text = dr("pagamento").ToString
                .txtDtCredito.Text = dr("credito").ToString
                .txtValor.Text = dr("valor_original").ToString
                .txtValorPago.Text = dr("valor_pago").ToString
                .txtValorCredito.Text = dr("valor_diferenca").ToString
                .txtObservacao.Text = dr("observacao").ToString
            End With
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The count is checked first so that Carregar is never called on an empty table. ExecuteScalar
    ''' returns the first column of the first row, so ordering by id ascending yields the smallest
    ''' id.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd = New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_controle_debito_credito"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Integer = cmd.ExecuteScalar
            conn.Close()
            If valor > 0 Then
                cmd.CommandText = "Select id from tb_controle_debito_credito order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar runs while conn is open. Its Fill leaves an open connection open, so
                ' the Close that follows still applies.
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Moves to the nearest lower id. For example, with ids 3, 7 and 12 and a current id of 10, the
    ''' count is 2 and the descending query returns 7. When nothing is lower, the form is left
    ''' unchanged.
    ''' </summary>
    Public Sub MoveAnterior(ByVal id As Integer)
        Try
            Dim cmd = New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_controle_debito_credito where id < @id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Integer = cmd.ExecuteScalar
            conn.Close()
            If valor > 0 Then
                ' The command reuses the @id parameter that is already attached, so only the text
                ' changes between the two queries.
                cmd.CommandText = "Select id from tb_controle_debito_credito where id < @id order by id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mirrors MoveAnterior. With ids 3, 7 and 12 and a current id of 7, ordering the larger ids
    ''' ascending gives 12. When the current record is the last, the form is not touched.
    ''' </summary>
    Public Sub MoveProximo(ByVal id As Integer)
        Try
            Dim cmd = New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_controle_debito_credito where id > @id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Integer = cmd.ExecuteScalar
            conn.Close()
            If valor > 0 Then
                cmd.CommandText = "Select id from tb_controle_debito_credito where id > @id order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The count guard avoids loading from an empty table. Ordering by id descending makes
    ''' ExecuteScalar return the largest id.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd = New SqlClient.SqlCommand("", conn)
            cmd.CommandText = "Select count(*) from tb_controle_debito_credito"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim valor As Integer = cmd.ExecuteScalar
            conn.Close()
            If valor > 0 Then
                cmd.CommandText = "Select id from tb_controle_debito_credito Order By id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills the DevExpress grid with one summary row per record and sets captions, widths and
    ''' read-only columns. The inner joins leave out records whose contribuinte or sistema has no
    ''' matching row.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl,
                            ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As New DataSet
            ' The column order in this SELECT determines the Columns(n) indexes set below. Adding,
            ' removing or reordering columns here requires renumbering those settings.
            Dim sql As String = "SELECT
                   DC.id,
                   CASE DC.credito_debito WHEN 'C' THEN 'Crédito' ELSE 'Débito' END AS credito_debito,
                   DC.contribuinte,
                   c.nome AS nomecontribuinte,
                   DC.sistema,
                   s.descricao AS descsistema,
                   DC.seqsistema,
                   DC.ano,
                   DC.mes,
                   DC.parcela,
                   DC.cddivida,
                   DC.cdsubdivida,
                   DC.nossonumero
                   FROM tb_controle_debito_credito DC
                   INNER JOIN tb_contribuinte C ON C.codigo = DC.contribuinte
                   INNER JOIN tb_sistemas S ON S.codigo = DC.sistema
                   ORDER BY DC.contribuinte"
            Dim cmd = New SqlClient.SqlCommand(sql, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlClient.SqlDataAdapter(cmd)
                ' Constraints are turned off so that the joined result loads without key checks on
                ' the DataSet.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch sqlexc As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & sqlexc.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try
            ' DataMember is set to the name of the only table the adapter creates, which binds the
            ' grid to that table rather than to the DataSet.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            ' Any column filter left from an earlier load is cleared before the layout is applied
            ' again.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' The id column stays in the data source but is hidden, so it can still be read from
            ' the focused row. Every column is read-only.
            grid1.Columns(0).Caption = "ID"
            grid1.Columns(0).Width = 60
            grid1.Columns(0).Visible = False
            grid1.Columns(0).OptionsColumn.AllowEdit = False
            grid1.Columns(1).Caption = "Tipo"
            grid1.Columns(1).Width = 60
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).Caption = "Contribuinte"
            grid1.Columns(2).Width = 80
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(3).Caption = "Nome Contribuinte"
            grid1.Columns(3).Width = 200
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).Caption = "Sistema"
            grid1.Columns(4).Width = 60
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(5).Caption = "Descrição Sistema"
            grid1.Columns(5).Width = 150
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(6).Caption = "Cadastro"
            grid1.Columns(6).Width = 80
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False
            grid1.Columns(7).Caption = "Ano"
            grid1.Columns(7).Width = 40
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False
            grid1.Columns(8).Caption = "Mês"
            grid1.Columns(8).Width = 40
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False
            grid1.Columns(9).Caption = "Parcela"
            grid1.Columns(9).Width = 60
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False
            ' The short captions D and SD label cddivida and cdsubdivida, matching the SELECT
            ' order.
            grid1.Columns(10).Caption = "D"
            grid1.Columns(10).Width = 40
            grid1.Columns(10).Visible = True
            grid1.Columns(10).OptionsColumn.AllowEdit = False
            grid1.Columns(11).Caption = "SD"
            grid1.Columns(11).Width = 40
            grid1.Columns(11).Visible = True
            grid1.Columns(11).OptionsColumn.AllowEdit = False
            grid1.Columns(12).Caption = "Nosso Número"
            grid1.Columns(12).Width = 80
            grid1.Columns(12).Visible = True
            grid1.Columns(12).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try
    End Sub
End Class
