Imports System.Data.SqlClient

Public Class dbLivroDividaParametro
    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas ordered by codigo. The list shows the text "codigo -
    ''' descricao", built in SQL as coluna12, while SelectedValue yields the numeric codigo.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim sql As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            sql.Fill(ds)
            FrmLivroDividaParametro.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmLivroDividaParametro.CmbSistema.DisplayMember = "coluna12"
            FrmLivroDividaParametro.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the parameter form to its starting state: the exercise comes from the session's
    ''' WkExercicio, the registration date is set to now, and every filter box is emptied. An empty
    ''' string is the value Gerar and BuscaDebitos treat as no filter.
    ''' </summary>
    Public Sub limpar()
        FrmLivroDividaParametro.CmbSistema.SelectedValue = -1
        FrmLivroDividaParametro.TxtExercicio.Text = WkExercicio
        FrmLivroDividaParametro.TxtObservacao.Text = ""
        FrmLivroDividaParametro.TxtDataInscricao.Value = Now
        FrmLivroDividaParametro.TxtCadastro.Text = ""
        FrmLivroDividaParametro.TxtAno.Text = ""
        FrmLivroDividaParametro.TxtMes.Text = ""
        FrmLivroDividaParametro.TxtParcela.Text = ""
        FrmLivroDividaParametro.TxtCodDivida.Text = ""
        FrmLivroDividaParametro.TxtCodSubDivida.Text = ""
    End Sub

    ''' <summary>
    ''' Copies the book number, page and registration date from the register onto the matching
    ''' instalments of tb_cadastro_financeiro. Rows are matched on all seven key columns (sistema,
    ''' seqsistema, ano, mes, parcela, cddivida, cdsubdivida). Only register rows of this exercicio
    ''' and livro that have no dt_exclusao take part. It must run after Gerar has inserted the book.
    ''' Once data_inscricao_divida is set, those instalments drop out of the filter of Gerar and
    ''' BuscaDebitos, and NumeroLivro starts counting the book as used.
    ''' </summary>
    Public Sub ATUALIZAR_CADASTRO_FINANCEIRO(ByVal exercicio As Integer, ByVal livro As Integer)
        Try
            Dim sqlcmd As New SqlCommand("", conn)
            sqlcmd.CommandText = "UPDATE tb_cadastro_financeiro SET tb_cadastro_financeiro.livro_numero = tb_livro_divida.livro, tb_cadastro_financeiro.livro_folha = tb_livro_divida.folha,tb_cadastro_financeiro.data_inscricao_divida = tb_livro_divida.data_inscricao_divida FROM tb_cadastro_financeiro INNER JOIN tb_livro_divida ON tb_cadastro_financeiro.sistema = tb_livro_divida.sistema AND tb_cadastro_financeiro.seqsistema = tb_livro_divida.seqsistema AND tb_cadastro_financeiro.ano = tb_livro_divida.ano AND tb_cadastro_financeiro.mes = tb_livro_divida.mes AND tb_cadastro_financeiro.parcela = tb_livro_divida.parcela AND tb_cadastro_financeiro.cddivida = tb_livro_divida.cddivida AND tb_cadastro_financeiro.cdsubdivida = tb_livro_divida.cdsubdivida where tb_livro_divida.exercicio= @exercicio and tb_livro_divida.livro= @livro and tb_livro_divida.dt_exclusao is null"
            sqlcmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlcmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            sqlcmd.Connection = conn
            ' The shared conn is opened only if it is closed, and it is closed right after the
            ' statement; every method in this class follows this pattern.
            If conn.State = ConnectionState.Closed Then conn.Open()
            sqlcmd.ExecuteNonQuery()
            conn.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every unpaid instalment of one sistema into the register as book livro of exercicio.
    ''' Unpaid here means parcela above zero, no pagamento and no data_inscricao_divida, narrowed by
    ''' the optional filters. A filter given as an empty string is left out of the query. A
    ''' non-empty one must be numeric, because it is bound to an Int or BigInt parameter.
    ''' BuscaDebitos counts with the same row filter.
    ''' </summary>
    Public Function Gerar(ByVal livro As Integer, ByVal exercicio As Integer, ByVal data_inscricao As Date, ByVal sistema As Integer, ByVal seqsistema As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String, ByVal observacao As String, ByVal tipo As String)
        Dim resp As String = ""
        Dim ds As New DataSet
        Dim sql As String = ""
        sql = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor from tb_cadastro_financeiro where parcela > 0 and pagamento is null and data_inscricao_divida is null and sistema = @sistema"
        If seqsistema <> "" Then
            sql += " and seqsistema = @seqsistema"
        End If
        If ano <> "" Then
            sql += " and ano=@ano"
        End If
        If mes <> "" Then
            sql += " and mes=@mes"
        End If
        If parcela <> "" Then
            sql += " and parcela=@parcela"
        End If
        If cddivida <> "" Then
            sql += " and cddivida=@cddivida"
        End If
        If cdsubdivida <> "" Then
            sql += " and cdsubdivida=@cdsubdivida"
        End If
        ' Ordering by seqsistema keeps all instalments of one seqsistema next to each other, and
        ' the page counting below depends on that.
        sql += " order by sistema,seqsistema,ano,cddivida,cdsubdivida"
        Dim cmd As New SqlDataAdapter(sql, conn)
        cmd.SelectCommand.CommandTimeout = 120
        cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        If seqsistema <> "" Then cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        If ano <> "" Then cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        If mes <> "" Then cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        If parcela <> "" Then cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        If cddivida <> "" Then cmd.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        If cdsubdivida <> "" Then cmd.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Fill(ds)
        ' folha is the current page. qt_dividas is the number of distinct seqsistema values
        ' already placed on that page plus one, so it is 1 for an empty page.
        Dim folha As Integer = 1
        Dim qt_dividas As Integer = 1
        ' Starts empty so that the first row is treated as a new seqsistema.
        Dim seqsistema_anterior As String = ""
        Dim seq_aux As String = ""
        For Each row As DataRow In ds.Tables(0).Rows
            seq_aux = row("seqsistema")
            ' Further instalments of the same seqsistema go on the current page and do not count
            ' toward its limit, so one seqsistema is not split across pages.
            If seq_aux = seqsistema_anterior Then
                resp = Gravar(exercicio, livro, folha, row("contribuinte"), row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), row("vencimento"), row("valor"), data_inscricao, observacao)
            Else
                ' A page takes 11 distinct seqsistema values: when the 12th arrives, qt_dividas is
                ' 12 and a new page starts. With 25 seqsistema values, numbers 1–11 go on folha 1,
                ' 12–22 on folha 2 and 23–25 on folha 3.
                If qt_dividas = 12 Then
                    folha = folha + 1
                    qt_dividas = 1
                End If
                ' When a row's insert fails, Gravar shows its message box and the loop carries on
                ' with the next row.
                resp = Gravar(exercicio, livro, folha, row("contribuinte"), row("sistema"), row("seqsistema"), row("ano"), row("mes"), row("parcela"), row("cddivida"), row("cdsubdivida"), row("vencimento"), row("valor"), data_inscricao, observacao)
                qt_dividas = qt_dividas + 1
            End If
            seqsistema_anterior = row("seqsistema")
            ' DoEvents lets the form repaint and handle input between inserts while the loop runs.
            My.Application.DoEvents()
        Next
        ' Returns an empty string whatever Gravar reported.
        Return ("")
    End Function

    ''' <summary>
    ''' Inserts one register row for a single instalment, stamping dt_geracao with the current time
    ''' and usuario with the session's WkCodUsuario. It returns an empty string on success; on
    ''' failure it shows the exception message and returns "Erro".
    ''' </summary>
    Public Function Gravar(ByVal exercicio As Integer, ByVal livro As Integer, ByVal folha As Integer, ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal vencimento As Date, ByVal valor As Decimal, ByVal data_inscricao_divida As Date, ByVal observacao As String)
        Try
            Dim sqlcmd As New SqlCommand("", conn)
            sqlcmd.CommandTimeout = 120
            sqlcmd.CommandText = "insert into tb_livro_divida(exercicio,livro,folha,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,data_inscricao_divida,dt_geracao,usuario,observacao)" &
                " values (@exercicio,@livro,@folha,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@data_inscricao_divida,@dt_geracao,@usuario,@observacao)"
            sqlcmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlcmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            sqlcmd.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            sqlcmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            sqlcmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlcmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlcmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            sqlcmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            sqlcmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            sqlcmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            sqlcmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            sqlcmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
            sqlcmd.Parameters.Add("@valor", SqlDbType.Decimal, 18, 2).Value = valor
            sqlcmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao_divida
            sqlcmd.Parameters.Add("@dt_geracao", SqlDbType.DateTime).Value = Now
            sqlcmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            sqlcmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            sqlcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            sqlcmd.ExecuteNonQuery()
            conn.Close()
            sqlcmd = Nothing
            Return ("")
        Catch ex As Exception
            MsgBox(ex.Message)
            Return ("Erro")
        End Try
    End Function

    ''' <summary>
    ''' Proposes the next book number for an exercise. It returns 1 when no instalment whose ano
    ''' equals exercicio carries a livro_numero yet, and otherwise the highest such livro_numero
    ''' plus one. For example, if the instalments of that ano carry books 1 and 3, it returns 4. It
    ''' reads tb_cadastro_financeiro, so a book counts as used only after
    ''' ATUALIZAR_CADASTRO_FINANCEIRO has copied its number back.
    ''' </summary>
    Public Function NumeroLivro(ByVal exercicio As Integer)
        Try
            Dim sqlcmd As New SqlCommand("", conn)
            Dim livro As Integer
            sqlcmd.CommandText = "Select count(*) from tb_cadastro_financeiro where ano = @exercicio and not livro_numero is null"
            sqlcmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtReg As Integer = sqlcmd.ExecuteScalar()
            conn.Close()
            ' Counting first avoids taking max over no numbered rows, where SQL returns NULL and
            ' the addition below would fail.
            If qtReg > 0 Then
                ' The same command and its @exercicio parameter are reused for this second query.
                sqlcmd.CommandText = "Select max(livro_numero) from tb_cadastro_financeiro where ano = @exercicio"
                sqlcmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                livro = sqlcmd.ExecuteScalar + 1
                conn.Close()
                Return (livro)
            Else
                Return (1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Return (1)
        End Try
    End Function

    ''' <summary>
    ''' Counts the instalments Gerar would register for the same arguments. The WHERE clause is
    ''' built the same way: each empty-string filter is left out and each other one is bound as a
    ''' numeric parameter. There is no Try block, so database errors reach the caller.
    ''' </summary>
    Public Function BuscaDebitos(ByVal sistema As Integer, ByVal seqsistema As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal cddivida As String, ByVal cdsubdivida As String)
        Dim sql As New SqlCommand("", conn)
        Dim sqlcmd As String = ""
        sqlcmd = "Select count(*) from tb_cadastro_financeiro where parcela > 0 and pagamento is null and data_inscricao_divida is null and sistema=@sistema"
        If seqsistema <> "" Then
            sqlcmd += " and seqsistema=@seqsistema"
        End If
        If ano <> "" Then
            sqlcmd += " and ano=@ano"
        End If
        If mes <> "" Then
            sqlcmd += " and mes=@mes"
        End If
        If parcela <> "" Then
            sqlcmd += " and parcela=@parcela"
        End If
        If cddivida <> "" Then
            sqlcmd += " and cddivida=@cddivida"
        End If
        If cdsubdivida <> "" Then
            sqlcmd += " and cdsubdivida=@cdsubdivida"
        End If
        sql.CommandText = sqlcmd
        sql.Connection = conn
        sql.CommandTimeout = 120
        sql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        If seqsistema <> "" Then sql.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        If ano <> "" Then sql.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        If mes <> "" Then sql.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        If parcela <> "" Then sql.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        If cddivida <> "" Then sql.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        If cdsubdivida <> "" Then sql.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qt As Integer = sql.ExecuteScalar
        conn.Close()
        Return (qt)
    End Function

End Class
