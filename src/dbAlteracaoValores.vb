' Backs the value-change screen FrmAlteracaoValores with SQL Server reads and writes over the
' connection conn. Reading fills the system picker, finds the taxpayer of a record, and loads the
' grid with one line per tributo holding its summed unpaid value. AplicarDesconto can cut that
' value by a percentage, and SomarValor totals it. Writing logs an old/new pair to
' tb_alteracoes_valores, updates amounts in place, or replaces a row: a copy goes in under the
' next free sub-debt number, then the old row is stamped paid and cancelled. Direct commands open
' conn only when closed and close it after, and many methods catch every error and fall back to 0,
' "Erro" or nothing.
Imports System.Data.SqlClient
Imports Arrecadacao.CadSis


''' <summary>
''' Holds no fields. Each method works only on its arguments, the form's default instance
''' FrmAlteracaoValores and conn, so calls share state only through that form and the database.
''' </summary>
Public Class dbAlteracaoValores

    ''' <summary>
    ''' Returns the screen to its empty state before a new search. It clears the key fields and the
    ''' grid and puts "0,00" back into the total, in the comma-decimal form SomarValor writes. It
    ''' also re-enables btConfirmar.
    ''' </summary>
    Public Sub limpar()

        With FrmAlteracaoValores
            .CmbSistema.SelectedValue = -1
            .TxtCadastro.Text = ""
            .TxtAno.Text = ""
            .TxtMes.Text = ""
            .TxtParcela.Text = ""
            .TxtCodDivida.Text = ""
            .TxtCodSubDivida.Text = ""
            .TxtNomeContribuinte.Text = ""
            .TxtValorTotal.Text = "0,00"
            ' Clearing the rows also discards any discount from AplicarDesconto, because that
            ' discount exists only in the grid cells until something writes it out.
            .DataGridDetalhes.Rows.Clear()
            .btConfirmar.Enabled = True
        End With

    End Sub

    ''' <summary>
    ''' Fills the system picker with "codigo - descricao". A CAST to varchar(max) keeps the whole
    ''' description. Any error leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try

            Dim cmd1 As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            cmd1.Fill(ds)

            ' The DefaultView keeps the codigo order of the query. ValueMember codigo makes
            ' SelectedValue the bare numeric code, while coluna12 is only the text shown in the
            ' list.
            FrmAlteracaoValores.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmAlteracaoValores.CmbSistema.DisplayMember = "coluna12"
            FrmAlteracaoValores.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the contribuinte of the first tb_cadastro_financeiro row for this system and
    ''' sequence, or 0 when no row matches. No return type is declared, so callers receive an Object
    ''' holding an Integer. Nothing here catches query errors; they reach the caller.
    ''' </summary>
    Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim contribuinte As Integer = 0
        Dim ds As New DataSet
        Dim row As DataRow
        Dim cmd As SqlDataAdapter
        Dim vNome As String = ""

        cmd = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
        cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        ' Fill opens conn itself when it is closed and closes it again afterwards, so this method
        ' needs no Open/Close pair of its own.
        cmd.Fill(ds)

        If ds.Tables(0).Rows.Count > 0 Then
            row = ds.Tables(0).Rows(0)
            ' The column's text is converted to Integer on assignment. With several matching rows,
            ' only the first row's taxpayer is used.
            contribuinte = row("contribuinte").ToString
        End If

        Return contribuinte
    End Function

    ''' <summary>
    ''' Gives one of three results. It returns the taxpayer's name, or an empty string when nome is
    ''' NULL. It returns "Erro" when no tb_contribuinte row has that code, because Rows(0) then
    ''' throws, or when the query fails. Callers can tell a missing taxpayer from a nameless one
    ''' only by this text.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim vNome As String = ""
            Dim ds As New DataSet

            Dim cmd As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            cmd.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            cmd.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("nome")) Then

                vNome = row("nome").ToString

            End If

            Return vNome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds DataGridDetalhes for one parcel, with one line per tributo holding the sum of its
    ''' rows whose pagamento is null. Cells are added as checkbox, tributo code, description, value.
    ''' SomarValor and AplicarDesconto read the checkbox at index 0 and the value at index 3, so
    ''' that order must hold. The final SomarValor call makes TxtValorTotal match the new lines.
    ''' </summary>
    Sub AlimentaTributos(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim row As DataGridViewRow
        Dim check As DataGridViewCheckBoxCell
        Dim tributo, nometributo, valor As DataGridViewCell
        Dim ds As New DataSet

        ' Cleared first so a new search never appends to the previous parcel's lines. A query
        ' error after this point leaves the grid empty, since nothing in this method catches it.
        FrmAlteracaoValores.DataGridDetalhes.Rows.Clear()

        ' Example: two unpaid rows of tributo 5 worth 10,00 and 15,00 become a single grid line
        ' for tributo 5 showing 25,00. Rows already stamped by AlterarFinanceiroSeqData have a
        ' pagamento and are left out.
        Dim cmd As New SqlDataAdapter("Select tributo,sum(valor) from tb_cadastro_financeiro_seq  where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and pagamento is null group by tributo", conn)
        cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.BigInt).Value = parcela
        cmd.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Fill(ds)

        ' One grid line per result row, that is, per distinct tributo. An empty result leaves the
        ' grid empty, and SomarValor then shows a zero total.
        For Each r As DataRow In ds.Tables(0).Rows

            row = New DataGridViewRow()
            check = New DataGridViewCheckBoxCell
            check.Value = False
            row.Cells.Add(check)

            tributo = New DataGridViewTextBoxCell
            tributo.Value = r("tributo").ToString
            row.Cells.Add(tributo)

            nometributo = New DataGridViewTextBoxCell
            ' The description is looked up with the exercise year held in CadSis.WkExercicio, not
            ' with the parcel's ano. Each line costs one extra query, and that query closes conn
            ' when it finishes.
            nometributo.Value = BuscaTributo(CadSis.WkExercicio, sistema, r("tributo").ToString)
            row.Cells.Add(nometributo)

            valor = New DataGridViewTextBoxCell
            ' Column 1 is the unnamed sum(valor). Its text goes into the cell, and SomarValor and
            ' AplicarDesconto convert it back to Decimal when they read it.
            valor.Value = r(1).ToString
            row.Cells.Add(valor)
            FrmAlteracaoValores.DataGridDetalhes.Rows.Add(row)
            row = Nothing
        Next
        SomarValor()
    End Sub

    ''' <summary>
    ''' Applies a percentage discount in place to column 3 of each grid line: value minus value
    ''' times desconto over 100, kept to two decimals. For example, 200,00 with desconto 10 loses
    ''' 20,00 and becomes 180,00. A negative desconto raises the values instead. TxtValorTotal is
    ''' not touched, so it shows the old total until SomarValor runs again.
    ''' </summary>
    Sub AplicarDesconto(ByVal grid As DataGridView, ByVal desconto As Decimal)
        Try
            ' RowCount - 1 is the last row index. With no rows the loop body does not run, and
            ' nothing changes.
            Dim linhas As Integer = grid.RowCount - 1
            For i As Integer = 0 To linhas
                ' A cell that does not convert to Decimal ends the loop through the empty Catch.
                ' Rows before it keep their discounted values, and the remaining rows stay as they
                ' were.
                Dim valor As Decimal = CDec(grid.Rows(i).Cells(3).Value)
                Dim valordesconto As Decimal
                valordesconto = (valor * desconto) / 100
                valor = valor - valordesconto
                ' FormatNumber yields text rounded to two places in the current culture's format.
                ' That text is converted back to Decimal when assigned, so the cell holds a number
                ' again.
                valor = FormatNumber(valor, 2)
                grid.Rows(i).Cells(3).Value = valor
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the descricao of one tributo for an exercise and system, using ExecuteScalar. No
    ''' return type is declared, so callers get an Object. Errors are not caught here. conn is
    ''' closed after the read even if it was already open when the method was entered.
    ''' </summary>
    Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim SqlCmd As New SqlCommand("", conn)
        SqlCmd.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        SqlCmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        SqlCmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        SqlCmd.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        SqlCmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim resultado As String
        ' ExecuteScalar gives the first column of the first row, or Nothing when no row matches.
        ' With Nothing, the grid's name cell for that tributo stays empty.
        resultado = SqlCmd.ExecuteScalar
        conn.Close()
        Return resultado
    End Function

    ''' <summary>
    ''' Sums column 3 of each grid line, checked or not, and writes the result to TxtValorTotal with
    ''' two decimals. For example, lines of 25,00 and 180,00 give 205,00, and an empty grid gives
    ''' zero.
    ''' </summary>
    Sub SomarValor()
        Dim valortotal As Decimal = 0
        Dim valorDesmarcado As Decimal = 0
        For Each linha As DataGridViewRow In FrmAlteracaoValores.DataGridDetalhes.Rows
            If linha.Cells(0).Value = True Then
                valorDesmarcado = valorDesmarcado + linha.Cells(3).Value
            End If
            ' The cell values are the texts written by AlimentaTributos or AplicarDesconto and are
            ' converted to Decimal by this addition. A non-numeric cell throws out of the method,
            ' which has no Try.
            valortotal = valortotal + linha.Cells(3).Value
        Next
        With FrmAlteracaoValores
            ' FormatNumber uses the current culture's separators, which is the same form limpar
            ' resets the box to.
            .TxtValorTotal.Text = FormatNumber(valortotal, 2)
        End With
    End Sub

    ''' <summary>
    ''' Logs one change of one tributo as an audit row with its old and new amounts, the date passed
    ''' in and the user code from WkCodUsuario. It does not touch the financial tables. Any error,
    ''' including a failed insert, is dropped silently, and then nothing is logged.
    ''' </summary>
    Sub GravarAlteracaoValor(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                             ByVal tributo As Integer, ByVal valor_anterior As Decimal, ByVal valor_atual As Decimal, ByVal data_alteracao As Date)
        Try
            Dim cmd As New SqlCommand("Insert into tb_alteracoes_valores (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, valor_anterior, valor_atual, data_alteracao, usuario) values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @tributo, @valor_anterior, @valor_atual, @data_alteracao, @usuario)", conn)
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Parameters.Add("@valor_anterior", SqlDbType.Decimal).Value = valor_anterior
            cmd.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = valor_atual
            ' The parameter is SqlDbType.Date, so only the day of data_alteracao is stored, not
            ' its time.
            cmd.Parameters.Add("@data_alteracao", SqlDbType.Date).Value = data_alteracao
            ' The user is read from WkCodUsuario at the moment of the call, not passed in by the
            ' caller.
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Overwrites valor in place on the tb_cadastro_financeiro_seq rows matching the full key
    ''' including tributo, keeping the same sub-debt. GravarFinanceiroSeq is the path that keeps the
    ''' old row and adds a new one. Errors here are dropped silently.
    ''' </summary>
    Sub AlterarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                             ByVal tributo As Integer, ByVal valor_atual As Decimal)
        Try
            Dim cmd As New SqlCommand("Update tb_cadastro_financeiro_seq set valor = @valor_atual where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and tributo = @tributo", conn)
            cmd.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = valor_atual
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Parent-table counterpart of AlterarFinanceiroSeq. It sets valor on the
    ''' tb_cadastro_financeiro rows for the key with no tributo filter, so it writes one figure for
    ''' the whole parcel rather than one per tributo. Errors are dropped silently.
    ''' </summary>
    Sub AlterarFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Integer, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor_atual As Decimal)
        Try
            Dim cmd As New SqlCommand("Update tb_cadastro_financeiro set valor = @valor_atual where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida", conn)
            cmd.Parameters.Add("@valor_atual", SqlDbType.Decimal).Value = valor_atual
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the valor of the first matching tributo row. No matching row gives Nothing, which
    ''' converts to 0. A NULL valor fails the Decimal conversion, and the empty Catch also leaves 0.
    ''' So a result of 0 can mean missing, NULL or a real zero.
    ''' </summary>
    Function ObterValorAnterior(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer) As Decimal
        Dim valor_anterior As Decimal = 0
        Try
            Dim cmd As New SqlCommand("Select valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and tributo = @tributo", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            valor_anterior = cmd.ExecuteScalar
            conn.Close()
        Catch ex As Exception

        End Try
        Return valor_anterior
    End Function

    ''' <summary>
    ''' Sums valor over all tributo rows of one parcel and sub-debt. Unlike the grid query in
    ''' AlimentaTributos, it includes rows that already have a pagamento. With no rows, SUM gives
    ''' NULL, the conversion throws inside the Try, and the result is 0.
    ''' </summary>
    Function ObterSomaFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer) As Decimal
        Dim valor_anterior As Decimal = 0
        Try
            Dim cmd As New SqlCommand("Select sum(valor) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            valor_anterior = cmd.ExecuteScalar
            conn.Close()
        Catch ex As Exception

        End Try
        Return valor_anterior
    End Function

    ''' <summary>
    ''' Returns the highest sub-debt number one tributo uses within a debt. GravarFinanceiroSeq adds
    ''' one to it for the next copy and calls it again to confirm the insert landed. No rows make
    ''' MAX NULL, and the swallowed conversion error gives 0. So a tributo with no rows and one
    ''' whose top sub-debt is 0 both lead to a next number of 1.
    ''' </summary>
    Function ObterSubDividaFinanceiroSeqTributo(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal tributo As Integer) As Integer
        Dim subdivida As Integer = 0
        Try
            Dim cmd As New SqlCommand("Select max(cdsubdivida) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and tributo = @tributo", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            subdivida = cmd.ExecuteScalar
            conn.Close()
        Catch ex As Exception

        End Try
        Return subdivida
    End Function

    ''' <summary>
    ''' Same MAX lookup, on tb_cadastro_financeiro across the whole debt. GravarFinanceiro numbers
    ''' the new parent row from it and re-reads it to confirm the insert.
    ''' </summary>
    Function ObterSubDividaFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer) As Integer
        Dim subdivida As Integer = 0
        Try
            Dim cmd As New SqlCommand("Select max(cdsubdivida) from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            subdivida = cmd.ExecuteScalar
            conn.Close()
        Catch ex As Exception

        End Try
        Return subdivida
    End Function

    ''' <summary>
    ''' MAX over tb_cadastro_financeiro_seq for the debt across all tributos, as opposed to the
    ''' per-tributo figure from ObterSubDividaFinanceiroSeqTributo. It returns 0 when there are no
    ''' rows or on any error.
    ''' </summary>
    Function ObterSubDividaFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer) As Integer
        Dim subdivida As Integer = 0
        Try
            Dim cmd As New SqlCommand("Select max(cdsubdivida) from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            subdivida = cmd.ExecuteScalar
            conn.Close()
        Catch ex As Exception

        End Try
        Return subdivida
    End Function

    ''' <summary>
    ''' Inserts one tb_cadastro_financeiro_seq row from text arguments. Each optional field that is
    ''' Nothing or "" is sent as NULL, which matches what ToString gives for a NULL column. That is
    ''' how rows copied by GravarFinanceiroSeq keep their NULLs. Other texts are converted to the
    ''' declared SQL types when the command runs. On failure a message box shows the error and the
    ''' method then returns normally.
    ''' </summary>
    Sub NovoRegistroFinanceiroSeq(ByVal sistema As String, ByVal seqsistema As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String, ByVal tributo As String, ByVal vencimento As String, ByVal pagamento As String, ByVal valor As String, ByVal valor_pago As String, ByVal valor_desconto As String, ByVal valor_correcao As String, ByVal valor_multa As String, ByVal valor_juros As String, ByVal valor_outros As String,
                               ByVal correcao_parcelamento As String, ByVal multa_parcelamento As String, ByVal juros_parcelamento As String, ByVal desconto_parcelamento As String, ByVal honorario_parcelamento As String)
        Try
            ' Values pair with columns by position in these two lists, while parameters bind by
            ' name. A new column therefore needs an entry in both lists and a matching Add below.
            Dim cmd As New SqlCommand("Insert into tb_cadastro_financeiro_seq (sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, pagamento, valor, valor_pago, valor_desconto, valor_correcao, valor_multa, valor_juros, valor_outros, correcao_parcelamento, multa_parcelamento, juros_parcelamento, desconto_parcelamento, honorario_parcelamento) values (@sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @tributo, @vencimento, @pagamento, @valor, @valor_pago, @valor_desconto, @valor_correcao, @valor_multa, @valor_juros, @valor_outros, @correcao_parcelamento, @multa_parcelamento, @juros_parcelamento, @desconto_parcelamento, @honorario_parcelamento)", conn)
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            ' In VB an empty string compares equal to Nothing, so both tests catch the same cases,
            ' and either way the column is stored as NULL.
            If vencimento = "" Or vencimento = Nothing Then
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If

            If pagamento = "" Or pagamento = Nothing Then
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            End If

            ' valor has no empty check, so it must hold a number. When GravarFinanceiroSeq calls
            ' this, it passes its Decimal argument.
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            If valor_pago = "" Or valor_pago = Nothing Then
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            End If

            If valor_desconto = "" Or valor_desconto = Nothing Then
                cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            End If

            If valor_correcao = "" Or valor_correcao = Nothing Then
                cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
            End If

            If valor_multa = "" Or valor_multa = Nothing Then
                cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
            End If

            If valor_juros = "" Or valor_juros = Nothing Then
                cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
            End If

            If valor_outros = "" Or valor_outros = Nothing Then
                cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = valor_outros
            End If

            If correcao_parcelamento = "" Or correcao_parcelamento = Nothing Then
                cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            End If

            If multa_parcelamento = "" Or multa_parcelamento = Nothing Then
                cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            End If

            If juros_parcelamento = "" Or juros_parcelamento = Nothing Then
                cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            End If

            If desconto_parcelamento = "" Or desconto_parcelamento = Nothing Then
                cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            End If

            If honorario_parcelamento = "" Or honorario_parcelamento = Nothing Then
                cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
            End If


            ' Opened only if closed, and closed after the insert even if it was open before the
            ' call.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one tb_cadastro_financeiro row from text arguments, using the same empty-to-NULL
    ''' rule as NovoRegistroFinanceiroSeq for the optional fields. It covers extra columns such as
    ''' data_inscricao_divida, livro_numero, nossonumero and the _parc links. Its argument order
    ''' differs from the seq insert: valor comes before vencimento, and pagamento after
    ''' valor_outros. Errors appear in a message box, and then the method returns normally.
    ''' </summary>
    Sub NovoRegistroFinanceiro(ByVal contribuinte As String, ByVal sistema As String, ByVal seqsistema As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String, ByVal valor As String, ByVal vencimento As String, ByVal valor_pago As String, ByVal valor_desconto As String, ByVal valor_juros As String, ByVal valor_multa As String, ByVal valor_correcao As String, ByVal valor_outros As String,
                               ByVal pagamento As String, ByVal data_inscricao_divida As String, ByVal livro_numero As String, ByVal livro_folha As String, ByVal data_parcelamento As String, ByVal id_banco_baixa As String, ByVal id_usuario_baixa As String, ByVal valor_cancelado As String, ByVal nossonumero As String, ByVal ano_certidao As String, ByVal numero_certidao As String, ByVal correcao_parcelamento As String, ByVal multa_parcelamento As String, ByVal juros_parcelamento As String, ByVal cddivida_parc As String, ByVal cdsubdivida_parc As String, ByVal desconto_parcelamento As String, ByVal honorario_parcelamento As String)
        Try
            Dim cmd As New SqlCommand("Insert into tb_cadastro_financeiro (contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_pago, valor_desconto, valor_juros, valor_multa, valor_correcao, valor_outros, pagamento, data_inscricao_divida, livro_numero, livro_folha, data_parcelamento, id_banco_baixa, id_usuario_baixa, valor_cancelado, nossonumero, ano_certidao, numero_certidao, correcao_parcelamento, multa_parcelamento, juros_parcelamento, cddivida_parc, cdsubdivida_parc, desconto_parcelamento, honorario_parcelamento) values (@contribuinte, @sistema, @seqsistema, @ano, @mes, @parcela, @cddivida, @cdsubdivida, @valor, @vencimento, @valor_pago, @valor_desconto, @valor_juros, @valor_multa, @valor_correcao, @valor_outros, @pagamento, @data_inscricao_divida, @livro_numero, @livro_folha, @data_parcelamento, @id_banco_baixa, @id_usuario_baixa, @valor_cancelado, @nossonumero, @ano_certidao, @numero_certidao, @correcao_parcelamento, @multa_parcelamento, @juros_parcelamento, @cddivida_parc, @cdsubdivida_parc, @desconto_parcelamento, @honorario_parcelamento)", conn)
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' valor is bound without the empty check and must hold a number.
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            If vencimento = "" Or vencimento = Nothing Then
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            End If

            If valor_pago = "" Or valor_pago = Nothing Then
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valor_pago
            End If

            If valor_desconto = "" Or valor_desconto = Nothing Then
                cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_desconto", SqlDbType.Decimal).Value = valor_desconto
            End If

            If valor_juros = "" Or valor_juros = Nothing Then
                cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_juros", SqlDbType.Decimal).Value = valor_juros
            End If

            If valor_multa = "" Or valor_multa = Nothing Then
                cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_multa", SqlDbType.Decimal).Value = valor_multa
            End If

            If valor_correcao = "" Or valor_correcao = Nothing Then
                cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_correcao", SqlDbType.Decimal).Value = valor_correcao
            End If

            If valor_outros = "" Or valor_outros = Nothing Then
                cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_outros", SqlDbType.Decimal).Value = valor_outros
            End If

            If pagamento = "" Or pagamento = Nothing Then
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
            End If

            If data_inscricao_divida = "" Or data_inscricao_divida = Nothing Then
                cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            End If

            ' livro_numero and the other Int and BigInt fields below follow the same rule.
            ' Non-empty text that is not numeric fails when the command runs, and the message box
            ' reports it.
            If livro_numero = "" Or livro_numero = Nothing Then
                cmd.Parameters.Add("@livro_numero", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@livro_numero", SqlDbType.Int).Value = livro_numero
            End If

            If livro_folha = "" Or livro_folha = Nothing Then
                cmd.Parameters.Add("@livro_folha", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@livro_folha", SqlDbType.Int).Value = livro_folha
            End If

            If data_parcelamento = "" Or data_parcelamento = Nothing Then
                cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            End If

            If id_banco_baixa = "" Or id_banco_baixa = Nothing Then
                cmd.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = id_banco_baixa
            End If

            If id_usuario_baixa = "" Or id_usuario_baixa = Nothing Then
                cmd.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = id_usuario_baixa
            End If

            If valor_cancelado = "" Or valor_cancelado = Nothing Then
                cmd.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@valor_cancelado", SqlDbType.Decimal).Value = valor_cancelado
            End If

            If nossonumero = "" Or nossonumero = Nothing Then
                cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@nossonumero", SqlDbType.BigInt).Value = nossonumero
            End If

            If ano_certidao = "" Or ano_certidao = Nothing Then
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
            End If

            If numero_certidao = "" Or numero_certidao = Nothing Then
                cmd.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
            End If

            If correcao_parcelamento = "" Or correcao_parcelamento = Nothing Then
                cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@correcao_parcelamento", SqlDbType.Decimal).Value = correcao_parcelamento
            End If

            If multa_parcelamento = "" Or multa_parcelamento = Nothing Then
                cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@multa_parcelamento", SqlDbType.Decimal).Value = multa_parcelamento
            End If

            If juros_parcelamento = "" Or juros_parcelamento = Nothing Then
                cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@juros_parcelamento", SqlDbType.Decimal).Value = juros_parcelamento
            End If

            If cddivida_parc = "" Or cddivida_parc = Nothing Then
                cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@cddivida_parc", SqlDbType.Int).Value = cddivida_parc
            End If

            If cdsubdivida_parc = "" Or cdsubdivida_parc = Nothing Then
                cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@cdsubdivida_parc", SqlDbType.Int).Value = cdsubdivida_parc
            End If

            If desconto_parcelamento = "" Or desconto_parcelamento = Nothing Then
                cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@desconto_parcelamento", SqlDbType.Decimal).Value = desconto_parcelamento
            End If

            If honorario_parcelamento = "" Or honorario_parcelamento = Nothing Then
                cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = System.DBNull.Value
            Else
                cmd.Parameters.Add("@honorario_parcelamento", SqlDbType.Decimal).Value = honorario_parcelamento
            End If

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces one tax item of a debt instead of editing it. A copy with the new amount is
    ''' inserted under a new sub-debt, then the matching row is marked paid and cancelled.
    ''' Numbering here counts only rows of this tributo, so the new sub-debt can differ from the one
    ''' GravarFinanceiro gives the parent record.
    ''' </summary>
    Sub GravarFinanceiroSeq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal tributo As Integer, ByVal valor As Decimal)
        Try
            Dim ds As New DataSet
            ' Reads the full row being replaced so that every column except valor and cdsubdivida
            ' carries into the copy. data_cancelamento is not among the inserted columns, so the
            ' copy never inherits a cancellation date. With no match the loop does not run and
            ' nothing changes.
            Dim cmd As New SqlDataAdapter("Select * from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and tributo = @tributo", conn)
            cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            cmd.Fill(ds)

            For Each r As DataRow In ds.Tables(0).Rows

                ' ToString turns NULL columns into "", which NovoRegistroFinanceiroSeq maps back
                ' to NULL. Dates and decimals travel as text in the current culture's format.
                Dim vencimento As String = r("vencimento").ToString
                ' pagamento is copied too. A copy of an already paid row is therefore also paid
                ' and stays out of the AlimentaTributos list.
                Dim pagamento As String = r("pagamento").ToString
                Dim valor_pago As String = r("valor_pago").ToString
                Dim valor_desconto As String = r("valor_desconto").ToString
                Dim valor_correcao As String = r("valor_correcao").ToString
                Dim valor_multa As String = r("valor_multa").ToString
                Dim valor_juros As String = r("valor_juros").ToString
                Dim valor_outros As String = r("valor_outros").ToString

                Dim correcao_parcelamento As String = r("correcao_parcelamento").ToString
                Dim multa_parcelamento As String = r("multa_parcelamento").ToString
                Dim juros_parcelamento As String = r("juros_parcelamento").ToString
                Dim desconto_parcelamento As String = r("desconto_parcelamento").ToString
                Dim honorario_parcelamento As String = r("honorario_parcelamento").ToString

                ' The original number is kept here because cdsubdivida is overwritten on the next
                ' line, and the cancel step must target the original row.
                Dim subdivida_antiga = cdsubdivida
                ' Example: tributo rows at sub-debts 0 and 1 give a max of 1, so the copy goes to
                ' 2. The new valor is passed in place of the old amount.
                cdsubdivida = ObterSubDividaFinanceiroSeqTributo(sistema, seqsistema, ano, mes, parcela, cddivida, tributo) + 1
                ' The insert reports its own errors by message box and returns normally. The
                ' re-read of the highest sub-debt below is therefore how this method learns
                ' whether the copy exists.
                NovoRegistroFinanceiroSeq(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, tributo, vencimento, pagamento, valor, valor_pago, valor_desconto, valor_correcao, valor_multa, valor_juros, valor_outros, correcao_parcelamento, multa_parcelamento, juros_parcelamento, desconto_parcelamento, honorario_parcelamento)
                ' The old row is cancelled only once the new sub-debt is present in the table.
                ' Cancelling sets pagamento, and that is what drops the old row out of the
                ' "pagamento is null" list in AlimentaTributos.
                If ObterSubDividaFinanceiroSeqTributo(sistema, seqsistema, ano, mes, parcela, cddivida, tributo) = cdsubdivida Then
                    AlterarFinanceiroSeqData(sistema, seqsistema, ano, mes, parcela, cddivida, subdivida_antiga, tributo)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same reinsert-and-cancel step for the parent debt record. The new sub-debt is the highest
    ''' one over the whole debt plus one, for example sub-debts 0 to 2 present give 3.
    ''' </summary>
    Sub GravarFinanceiro(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal valor As Decimal)
        Try
            Dim ds As New DataSet
            ' Selects the parent row being replaced. contribuinte and the other listed columns
            ' carry over, with valor swapped for the new amount. As with the seq copy,
            ' data_cancelamento is not inserted, so it starts empty on the new row.
            Dim cmd As New SqlDataAdapter("Select * from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida", conn)
            cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Fill(ds)

            For Each r As DataRow In ds.Tables(0).Rows
                Dim contribuinte As String = r("contribuinte").ToString
                ' Keeps the caller's sub-debt for the cancel step, since cdsubdivida is replaced
                ' on the next line.
                Dim subdivida_antiga = cdsubdivida
                cdsubdivida = ObterSubDividaFinanceiro(sistema, seqsistema, ano, mes, parcela, cddivida) + 1
                Dim vencimento As String = r("vencimento").ToString
                Dim valor_pago As String = r("valor_pago").ToString
                Dim valor_desconto As String = r("valor_desconto").ToString
                Dim valor_juros As String = r("valor_juros").ToString
                Dim valor_multa As String = r("valor_multa").ToString
                Dim valor_correcao As String = r("valor_correcao").ToString
                Dim valor_outros As String = r("valor_outros").ToString
                Dim pagamento As String = r("pagamento").ToString

                Dim data_inscricao_divida As String = r("data_inscricao_divida").ToString
                Dim livro_numero As String = r("livro_numero").ToString
                Dim livro_folha As String = r("livro_folha").ToString
                Dim data_parcelamento As String = r("data_parcelamento").ToString
                Dim id_banco_baixa As String = r("id_banco_baixa").ToString
                Dim id_usuario_baixa As String = r("id_usuario_baixa").ToString
                Dim valor_cancelado As String = r("valor_cancelado").ToString
                Dim nossonumero As String = r("nossonumero").ToString
                Dim ano_certidao As String = r("ano_certidao").ToString
                Dim numero_certidao As String = r("numero_certidao").ToString

                Dim correcao_parcelamento As String = r("correcao_parcelamento").ToString
                Dim multa_parcelamento As String = r("multa_parcelamento").ToString
                Dim juros_parcelamento As String = r("juros_parcelamento").ToString
                Dim cddivida_parc As String = r("cddivida_parc").ToString
                Dim cdsubdivida_parc As String = r("cdsubdivida_parc").ToString
                Dim desconto_parcelamento As String = r("desconto_parcelamento").ToString
                Dim honorario_parcelamento As String = r("honorario_parcelamento").ToString

                ' The new valor replaces the old amount, while pagamento, valor_pago and the rest
                ' are copied as read.
                NovoRegistroFinanceiro(contribuinte, sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_pago, valor_desconto, valor_juros, valor_multa, valor_correcao, valor_outros, pagamento, data_inscricao_divida, livro_numero, livro_folha, data_parcelamento, id_banco_baixa, id_usuario_baixa, valor_cancelado, nossonumero, ano_certidao, numero_certidao, correcao_parcelamento, multa_parcelamento, juros_parcelamento, cddivida_parc, cdsubdivida_parc, desconto_parcelamento, honorario_parcelamento)
                ' Equality means the insert landed under the number just computed, and only then
                ' is the old row stamped. After a failed insert the old row keeps its pagamento as
                ' it was.
                If ObterSubDividaFinanceiro(sistema, seqsistema, ano, mes, parcela, cddivida) = cdsubdivida Then
                    AlterarFinanceiroData(sistema, seqsistema, ano, mes, parcela, cddivida, subdivida_antiga)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Marks the tributo rows under the given sub-debt as paid and cancelled, writing today's date
    ''' to both pagamento and data_cancelamento. The date is passed as the current culture's
    ''' short-date text and converted to Date when the command runs. Within this class it is called
    ''' from GravarFinanceiroSeq, with the sub-debt of the row just copied.
    ''' </summary>
    Sub AlterarFinanceiroSeqData(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer,
                             ByVal tributo As Integer)
        Try
            Dim cmd As New SqlCommand("Update tb_cadastro_financeiro_seq set pagamento = @pagamento, data_cancelamento = @data_cancelamento where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and tributo = @tributo", conn)
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = Today.ToShortDateString
            cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = Today.ToShortDateString
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Parent-table twin of AlterarFinanceiroSeqData. It stamps today's date into pagamento and
    ''' data_cancelamento of the tb_cadastro_financeiro rows of one sub-debt, with no tributo
    ''' filter. Errors are dropped silently, so a failed stamp leaves both the old and the new
    ''' parent rows without that date.
    ''' </summary>
    Sub AlterarFinanceiroData(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Try
            Dim cmd As New SqlCommand("Update tb_cadastro_financeiro set pagamento = @pagamento, data_cancelamento = @data_cancelamento where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida", conn)
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = Today.ToShortDateString
            cmd.Parameters.Add("@data_cancelamento", SqlDbType.Date).Value = Today.ToShortDateString
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
