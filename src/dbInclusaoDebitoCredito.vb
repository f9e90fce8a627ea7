Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.Data
Imports Microsoft.VisualBasic.FileIO.FileSystem

''' <summary>
''' Holds no state of its own: each method uses the shared connection conn (or CadSis.conn for the
''' lookup lists) and reads from or writes into the controls of FrmInclusaoDebitoCredito. Most
''' methods catch exceptions and report failure only through their result: 0 rows for writes, -1 for
''' scalar queries, and nothing at all for the Subs. cmbSistema.SelectedValue in Carregar can only
''' match an item once AlimentaSistema has bound the list.
''' </summary>
Public Class dbInclusaoDebitoCredito

    ''' <summary>
    ''' Finds the taxpayer code that owns a registration number. 0 is returned when no row matches,
    ''' and only the first row is read when several match. There is no Try here, so database errors
    ''' reach the caller.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double) As Integer

        Dim Codigo As Integer = 0

        Dim Ds As New DataSet
        Dim Dr As DataRow
        Dim Dta As SqlClient.SqlDataAdapter

        Dim _Query As String = ""

        ' Example: sistema 2 with seqsistema 1500 reads tb_cadastro_iptu where exercicio =
        ' WkExercicio and cadastro = 1500. sistema 3 with the same number reads
        ' tb_cadastro_financeiro where sistema = 3 and seqsistema = 1500. Only sistema 2 depends
        ' on the current exercise year.
        If sistema = 2 Then

            Dta = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            Dta.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            Dta.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            Dta.Fill(Ds)

        Else

            Dta = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            Dta.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Dta.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Dta.Fill(Ds)

        End If

        ' Fill still creates Tables(0) when the query returns no rows, so this count is the only
        ' guard for Rows(0).
        If Ds.Tables(0).Rows.Count > 0 Then
            Dr = Ds.Tables(0).Rows(0)
            ' The value passes through its string form and VB's implicit conversion turns it back
            ' into an Integer. A DBNull contribuinte gives an empty string, which cannot be
            ' converted and throws to the caller.
            Codigo = Dr("contribuinte").ToString
        End If

        Return Codigo

    End Function

    ''' <summary>
    ''' Binds the taxpayer combo to taxpayers whose dt_exclusao is null, sorted by nome, so
    ''' SelectedValue yields codigo. Any error leaves the combo as it was and shows its message.
    ''' </summary>
    Public Sub AlimentaContribuinte()

        Try
            Dim Da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", CadSis.conn)
            Dim Ds As New DataSet
            ' Fill opens CadSis.conn when it is closed and closes it again afterwards, so no
            ' explicit Open is needed here.
            Da.Fill(Ds)

            FrmInclusaoDebitoCredito.cmbContribuinte.DataSource = Ds.Tables(0).DefaultView
            FrmInclusaoDebitoCredito.cmbContribuinte.DisplayMember = "nome"
            FrmInclusaoDebitoCredito.cmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Fills cmbSistema with "codigo - descricao" labels. For example, codigo 6 with descricao
    ''' "ABC" shows as "6 - ABC". The cast to varchar(max) keeps the whole descricao.
    ''' </summary>
    Public Sub AlimentaSistema()

        Try
            Dim _Query As String = ""
            ' Users with wkUsuarioAgua = "Sim" see only codes 1 and 6. Every other value,
            ' including an empty one, sees every row of tb_sistemas.
            If CadSis.wkUsuarioAgua = "Sim" Then
                _Query = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                _Query = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If

            Dim Da As New SqlClient.SqlDataAdapter(_Query, CadSis.conn)
            Dim Ds As New DataSet

            Da.Fill(Ds)

            FrmInclusaoDebitoCredito.cmbSistema.DataSource = Ds.Tables(0).DefaultView
            FrmInclusaoDebitoCredito.cmbSistema.DisplayMember = "coluna12"
            FrmInclusaoDebitoCredito.cmbSistema.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_contribuinte row has this code, and an empty string otherwise.
    ''' dt_exclusao is not checked, so a code missing from cmbContribuinte's list can still pass.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double) As String

        Dim sqlComm As New SqlCommand("", conn)

        Dim data As Integer

        sqlComm.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        ' AddWithValue infers the parameter type from the Double argument, so the code is sent as
        ' a float.
        sqlComm.Parameters.AddWithValue("@codigo", codigo)
        sqlComm.Connection = conn

        ' The connection is opened only if it is closed but is always closed afterwards. An
        ' exception from ExecuteScalar skips the Close and propagates.
        If conn.State = ConnectionState.Closed Then conn.Open()
        data = CInt(sqlComm.ExecuteScalar)
        conn.Close()

        If data = 0 Then
            Return "Erro"
        End If

        Return ""

    End Function

    ''' <summary>
    ''' Resets every input: text boxes are emptied and combos get no selection. Carregar calls this
    ''' first, so a field the loaded row cannot fill never keeps the previous record's value.
    ''' </summary>
    Public Sub Limpar()

        With FrmInclusaoDebitoCredito

            .txtID.Clear()
            ' A new operation shows today's date in the current culture's short date format.
            ' Gravar ignores this box and stamps data_operacao itself.
            .txtDataOperacao.Text = Date.Now.ToShortDateString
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
    ''' Inserts one manual adjustment and returns the rows affected: 1 on success, or 0 after any
    ''' exception, which is swallowed. The caller supplies only the business fields. The new id is
    ''' not returned; ObterUltimoID reads the highest id afterwards.
    ''' </summary>
    Public Function Gravar(credito_debito As String, contribuinte As Long, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, nossonumero As String, vencimento As Date, pagamento As String, credito As String, valor_original As Decimal, valor_pago As Decimal, valor_diferenca As Decimal, observacao As String) As Integer

        Try
            Dim Qtd As Integer = 0

            Dim Comm As New SqlClient.SqlCommand("", conn)
            Comm.CommandText = "INSERT INTO tb_controle_debito_credito
                              (id_header_importa, seq_arquivo, credito_debito, data_operacao, usuario, contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, nossonumero, vencimento_original, pagamento, credito, valor_original, valor_pago, valor_diferenca, vencimento, observacao)
                              VALUES
                              (@id_header_importa, @seq_arquivo, @credito_debito, @data_operacao, @usuario, @contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @nossonumero, @vencimento_original, @pagamento, @credito, @valor_original, @valor_pago, @valor_diferenca, @vencimento, @observacao)"

            ' Manual entries always carry 0 in both import columns, id_header_importa and
            ' seq_arquivo.
            Comm.Parameters.Add("@id_header_importa", SqlDbType.BigInt).Value = 0
            Comm.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = 0
            Comm.Parameters.Add("@credito_debito", SqlDbType.VarChar).Value = credito_debito
            ' The stored operation time is the clock at execution, and usuario comes from
            ' WkCodUsuario.
            Comm.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Date.Now
            Comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Comm.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            Comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            ' In VB a Nothing string compares equal to "", so null and empty input both become
            ' NULL. Any other text, even blanks, is stored as given.
            If nossonumero = "" Or nossonumero = Nothing Then
                Comm.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                Comm.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            End If

            ' The single vencimento argument fills both vencimento_original and vencimento.
            Comm.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento

            ' Date fields arrive as text. Empty text becomes NULL. Other text is converted when
            ' the command executes, so text that is not a date lands in the Catch and the method
            ' returns 0.
            If pagamento = "" Or pagamento = Nothing Then
                Comm.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            Else
                Comm.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            End If

            If credito = "" Or credito = Nothing Then
                Comm.Parameters.Add("@credito", SqlDbType.Date).Value = DBNull.Value
            Else
                Comm.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            End If

            Comm.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            Comm.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            Comm.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            Comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            Comm.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            ' Because of the State check, a connection that an earlier failed call left open is
            ' reused rather than reopened.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Qtd = Comm.ExecuteNonQuery()
            conn.Close()
            Return Qtd

        Catch ex As Exception
            conn.Close()
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Overwrites every column of the row with this id and returns 1, or 0 when the id does not
    ''' exist or an exception occurs. data_operacao and usuario are reset to the current time and
    ''' WkCodUsuario. The import columns are forced back to 0. Null handling for nossonumero,
    ''' pagamento and credito matches Gravar.
    ''' </summary>
    Public Function Atualizar(id As Integer, credito_debito As String, contribuinte As Long, sistema As Integer, seqsistema As Long, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer, nossonumero As String, vencimento As Date, pagamento As String, credito As String, valor_original As Decimal, valor_pago As Decimal, valor_diferenca As Decimal, observacao As String) As Integer

        Try
            Dim Qtd As Integer = 0

            Dim Comm As New SqlClient.SqlCommand("", conn)
            Comm.CommandText = "UPDATE tb_controle_debito_credito SET
                               id_header_importa = @id_header_importa, seq_arquivo = @seq_arquivo, credito_debito = @credito_debito, data_operacao = @data_operacao, usuario = @usuario, contribuinte = @contribuinte, sistema = @sistema, seqsistema = @seqsistema, ano = @ano, mes = @mes, parcela = @parcela,
                               cddivida = @cddivida, cdsubdivida = @cdsubdivida, nossonumero = @nossonumero, vencimento_original = @vencimento_original, pagamento = @pagamento, credito = @credito, valor_original = @valor_original, valor_pago = @valor_pago, valor_diferenca = @valor_diferenca, vencimento = @vencimento, observacao = @observacao
                               WHERE id = @id"

            ' The id is sent as BigInt although the argument is an Integer, so only ids within
            ' Integer range can be targeted.
            Comm.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            Comm.Parameters.Add("@id_header_importa", SqlDbType.BigInt).Value = 0
            Comm.Parameters.Add("@seq_arquivo", SqlDbType.Int).Value = 0
            Comm.Parameters.Add("@credito_debito", SqlDbType.VarChar).Value = credito_debito
            Comm.Parameters.Add("@data_operacao", SqlDbType.DateTime).Value = Date.Now
            Comm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            Comm.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            Comm.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Comm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            Comm.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            Comm.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            Comm.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            Comm.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            Comm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            If nossonumero = "" Or nossonumero = Nothing Then
                Comm.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = DBNull.Value
            Else
                Comm.Parameters.Add("@nossonumero", SqlDbType.VarChar).Value = nossonumero
            End If

            Comm.Parameters.Add("@vencimento_original", SqlDbType.Date).Value = vencimento

            If pagamento = "" Or pagamento = Nothing Then
                Comm.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
            Else
                Comm.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            End If

            If credito = "" Or credito = Nothing Then
                Comm.Parameters.Add("@credito", SqlDbType.Date).Value = DBNull.Value
            Else
                Comm.Parameters.Add("@credito", SqlDbType.Date).Value = credito
            End If

            Comm.Parameters.Add("@valor_original", SqlDbType.Decimal).Value = valor_original
            Comm.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            Comm.Parameters.Add("@valor_diferenca", SqlDbType.Decimal).Value = valor_diferenca
            Comm.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            Comm.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            If conn.State = ConnectionState.Closed Then conn.Open()
            Qtd = Comm.ExecuteNonQuery()
            conn.Close()
            Return Qtd

        Catch ex As Exception
            conn.Close()
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns the largest id currently in tb_controle_debito_credito. On an empty table MAX yields
    ''' DBNull, and CInt of DBNull throws, so an empty table and any database error both return -1.
    ''' </summary>
    Public Function ObterUltimoID() As Integer

        Try
            Dim Qtd As Integer = 0

            Dim Comm As New SqlClient.SqlCommand("SELECT MAX(id) FROM tb_controle_debito_credito", conn)

            If conn.State = ConnectionState.Closed Then conn.Open()
            Qtd = CInt(Comm.ExecuteScalar)
            conn.Close()
            Return Qtd

        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Deletes by id. It returns 1 when a row went, and 0 when none matched or an exception
    ''' occurred. It does not consult VerificaRegistroFinalizado; a caller that needs that guard
    ''' must call it first.
    ''' </summary>
    Public Function Excluir(id As Integer) As Integer

        Try
            Dim Qtd As Integer = 0

            Dim Comm As New SqlClient.SqlCommand("DELETE FROM tb_controle_debito_credito WHERE id = @id", conn)
            Comm.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            If conn.State = ConnectionState.Closed Then conn.Open()
            Qtd = Comm.ExecuteNonQuery()
            conn.Close()
            Return Qtd

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Returns 1 only when all five *_lancado columns of the row are filled. It returns 0 when any
    ''' of them is NULL or the id does not exist, and -1 on error. Example: ano_lancado set but
    ''' mes_lancado NULL gives 0.
    ''' </summary>
    Public Function VerificaRegistroFinalizado(id As Integer) As Integer

        Try
            Dim Qtd As Integer = 0

            Dim Comm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM tb_controle_debito_credito WHERE ano_lancado IS NOT NULL AND mes_lancado IS NOT NULL AND parcela_lancado IS NOT NULL AND cddivida_lancado IS NOT NULL AND cdsubdivida_lancado IS NOT NULL AND id = @id", conn)
            Comm.Parameters.Add("@id", SqlDbType.Int).Value = id

            If conn.State = ConnectionState.Closed Then conn.Open()
            Qtd = CInt(Comm.ExecuteScalar)
            conn.Close()
            Return Qtd

        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Clears the form, then copies one row into it. A missing id makes Rows(0) throw, and the
    ''' empty Catch leaves the form cleared. Dates go through DataRow ToString, so they show date
    ''' and time in the current culture.
    ''' </summary>
    Public Sub Carregar(id As Integer)

        Try
            Limpar()

            Dim Ds As New DataSet
            Dim Dr As DataRow
            Dim Dta As SqlClient.SqlDataAdapter

            Dta = New SqlClient.SqlDataAdapter("Select * from tb_controle_debito_credito where id = @id", conn)
            Dta.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            Dta.Fill(Ds)

            Dr = Ds.Tables(0).Rows(0)

            With FrmInclusaoDebitoCredito
                .txtID.Text = Dr("id").ToString
                .txtDataOperacao.Text = Dr("data_operacao").ToString
                ' Example: "C" selects index 0; "D", NULL (read as "") or any other value selects
                ' index 1. The combo's items must therefore list credit first. The grid's CASE
                ' follows the same rule.
                .cmbTipo.SelectedIndex = CInt(IIf(Dr("credito_debito").ToString = "C", 0, 1))
                .txtContribuinte.Text = Dr("contribuinte").ToString
                ' The system is chosen by value, not by index, so the match depends on the list
                ' AlimentaSistema bound.
                .cmbSistema.SelectedValue = CInt(Val(Dr("sistema").ToString))
                .txtCadastro.Text = Dr("seqsistema").ToString
                .txtAno.Text = Dr("ano").ToString
                .txtMes.Text = Dr("mes").ToString
                .txtParcela.Text = Dr("parcela").ToString
                .txtCodDivida.Text = Dr("cddivida").ToString
                .txtCodSubDivida.Text = Dr("cdsubdivida").ToString
                .txtNossoNumero.Text = Dr("nossonumero").ToString
                ' Only the vencimento column is shown. vencimento_original, which Gravar and
                ' Atualizar write with the same value, is not loaded.
                .txtVencimento.Text = Dr("vencimento").ToString
                .txtPagamento.Text = Dr("pagamento").ToString
                .txtDtCredito.Text = Dr("credito").ToString
                .txtValor.Text = Dr("valor_original").ToString
                .txtValorPago.Text = Dr("valor_pago").ToString
                .txtValorCredito.Text = Dr("valor_diferenca").ToString
                .txtObservacao.Text = Dr("observacao").ToString
            End With

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads the record with the lowest id. The count first lets an empty table leave the form
    ''' untouched. ExecuteScalar on the ordered list returns only the first row's id.
    ''' </summary>
    Public Sub MovePrimeiro()

        Try
            Dim sqlComm As New SqlCommand("", conn)

            Dim data As Integer

            sqlComm.CommandText = "Select count(*) from tb_controle_debito_credito"
            sqlComm.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            data = CInt(sqlComm.ExecuteScalar)
            conn.Close()

            If data > 0 Then

                sqlComm.CommandText = "Select id from tb_controle_debito_credito order by id"
                sqlComm.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar's adapter finds conn already open and leaves it open, so the Close that
                ' follows is what releases it.
                Carregar(CInt(sqlComm.ExecuteScalar))
                conn.Close()

            End If

        Catch ex As Exception

        End Try

    End Sub

    Public Sub MoveAnterior(ByVal id As Integer)

        Try
            Dim sqlComm As New SqlCommand("", conn)

            Dim data As Integer

            sqlComm.Parameters.Add("@id", SqlDbType.Int).Value = id
            sqlComm.CommandText = "Select count(*) from tb_controle_debito_credito where id < @id"
            sqlComm.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            data = CInt(sqlComm.ExecuteScalar)
            conn.Close()

            If data > 0 Then

                ' Descending order makes the first row the nearest smaller id, which is the only
                ' row ExecuteScalar reads.
                sqlComm.CommandText = "Select id from tb_controle_debito_credito where id < @id order by id desc"
                sqlComm.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                conn.Close()

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors MoveAnterior upward. Example: ids 3, 7, 12 with current id 7 load 12. With current
    ''' id 12 the count is 0 and the form stays as it is.
    ''' </summary>
    Public Sub MoveProximo(ByVal id As Integer)

        Try
            Dim sqlComm As New SqlCommand("", conn)

            Dim data As Integer

            sqlComm.Parameters.Add("@id", SqlDbType.Int).Value = id
            sqlComm.CommandText = "Select count(*) from tb_controle_debito_credito where id > @id"
            sqlComm.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            data = CInt(sqlComm.ExecuteScalar)
            conn.Close()

            If data > 0 Then

                sqlComm.CommandText = "Select id from tb_controle_debito_credito where id > @id order by id"
                sqlComm.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                conn.Close()

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads the record with the highest id, using the same empty-table guard as MovePrimeiro.
    ''' </summary>
    Public Sub MoveUltimo()

        Try
            Dim sqlComm As New SqlCommand("", conn)

            Dim data As Integer

            sqlComm.CommandText = "Select count(*) from tb_controle_debito_credito"
            sqlComm.Connection = conn

            If conn.State = ConnectionState.Closed Then conn.Open()
            data = CInt(sqlComm.ExecuteScalar)
            conn.Close()

            If data > 0 Then

                sqlComm.CommandText = "Select id from tb_controle_debito_credito Order By id desc"
                sqlComm.Connection = conn

                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(sqlComm.ExecuteScalar))
                conn.Close()

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lists every adjustment with its taxpayer name and system description, ordered by taxpayer
    ''' code, then formats the 13 columns by position. The inner joins drop adjustments whose
    ''' contribuinte or sistema has no matching row. The column indexes below follow the SELECT
    ''' order, so any change to the query's columns needs matching changes there.
    ''' </summary>
    Public Sub AlimentaGrid(grid As GridControl, grid1 As GridView)

        Try
            Dim Ds As New DataSet
            Dim QueryString As String =
                "SELECT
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

            Dim Comm As New SqlCommand(QueryString, conn)

            ' A failing query shows a message box and leaves Ds with no tables. The grid is then
            ' bound to that empty DataSet, and Tables(0) throws into the outer Catch, which skips
            ' all the column setup.
            Try

                If conn.State = ConnectionState.Closed Then conn.Open()

                Dim Da As New SqlClient.SqlDataAdapter(Comm)
                Ds.EnforceConstraints = False
                Da.Fill(Ds)

            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)

            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                conn.Close()
                Comm.Dispose()

            End Try

            grid.DataSource = Ds
            ' A DataTable's ToString is its TableName, which Fill sets to "Table" by default.
            grid.DataMember = Ds.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus

            grid1.OptionsFind.ClearFindOnClose = True
            ' Auto width is off so that the fixed widths below take effect and the grid scrolls
            ' sideways instead of squeezing columns.
            grid1.OptionsView.ColumnAutoWidth = False

            ' The id column stays in the data source while hidden, so each row's id can still be
            ' read from the view.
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

            ' Captions "D" and "SD" label cddivida and cdsubdivida.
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
