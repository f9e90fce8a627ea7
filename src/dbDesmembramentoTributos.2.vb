' Splits selected tax items out of a registration's open installments into separate installment
' entries, working through a form's combo, grid and total boxes. The system combo is filled from
' tb_sistemas, the registration's taxpayer code and name are looked up, and AlimentaTributos fills
' the grid with one row per tax item, summing that item's open installment amounts. SomarValor
' keeps the three total boxes in step with the grid's checkboxes. BuscaTributosDesmembrar then
' splits each checked item through executadesmembramento, and GravarDesmembramento records the
' totals with the user and time. All queries share the connection conn, which most methods open
' when it is closed and some close afterwards.
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Public Class dbDesmembramentoTributos

    ''' <summary>
    ''' Resets the form to its empty state. The grid is filled row by row rather than bound, so
    ''' Rows.Clear empties it, and the amount boxes get "0,00", written with a comma decimal.
    ''' </summary>
    Public Sub limpar()
        FrmDesmembramentoTributos.CmbSistema.SelectedValue = -1
        FrmDesmembramentoTributos.TxtCadastro.Text = ""
        FrmDesmembramentoTributos.TxtAno.Text = ""
        FrmDesmembramentoTributos.TxtNomeContribuinte.Text = ""
        FrmDesmembramentoTributos.TxtValorFinal.Text = "0,00"
        FrmDesmembramentoTributos.TxtValorSelecionado.Text = "0,00"
        FrmDesmembramentoTributos.TxtValorTotal.Text = "0,00"
        FrmDesmembramentoTributos.DataGridDetalhes.Rows.Clear()
        FrmDesmembramentoTributos.Button3.Enabled = True
    End Sub
    Sub AlimentaSistema()
        ' A failure is shown, and the combo keeps its previous data source.
        Try
            ' The display column joins code and description into "codigo - descricao", while
            ' SelectedValue still yields the bare codigo.
            Dim sql As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            sql.Fill(ds)
            FrmDesmembramentoTributos.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmDesmembramentoTributos.CmbSistema.DisplayMember = "coluna12"
            FrmDesmembramentoTributos.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the registration's taxpayer code, or 0 when no row matches. System 2 reads the IPTU
    ''' register for the global exercise WkExercicio, and every other system reads
    ''' tb_cadastro_financeiro by system and sequence.
    ''' </summary>
    Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim Contribuinte As Integer = 0
        Dim ds As New DataSet
        Dim dRow As DataRow
        Dim sql As SqlDataAdapter
        Dim nome As String = ""

        If sistema = 2 Then
            sql = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            sql.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            sql.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            sql = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            sql.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        sql.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            dRow = ds.Tables(0).Rows(0)
            ' The value passes through ToString and is then converted to Integer, so a null or
            ' non-numeric contribuinte throws here. The function has no handler, so that exception
            ' reaches the caller.
            Contribuinte = dRow("contribuinte").ToString
        End If
        Return Contribuinte
    End Function
    ''' <summary>
    ''' Returns the taxpayer's name, or an empty string when nome is null. It returns "Erro" when
    ''' the query fails or no taxpayer has that code, since Rows(0) then throws into the handler.
    ''' </summary>
    Function BuscaNomeContribuinte(Contribuinte As Integer)
        Try
            Dim nome As String = ""
            Dim ds As New DataSet
            Dim sql As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sql.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sql.Fill(ds)
            Dim dRow As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(dRow("nome")) Then nome = dRow("nome").ToString
            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Builds one grid row per tax item. The amount is the sum of that item's detail rows that are
    ''' unpaid, have a non-zero parcela, and have cddivida and cdsubdivida both 0. Example: detail
    ''' rows of 40,00 and 60,00 for one item across two installments give one row showing 100,00.
    ''' </summary>
    Sub AlimentaTributos(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer)
        Dim ds As New DataSet
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()
        Dim sql As New SqlDataAdapter("Select tributo,sum(valor) from tb_cadastro_financeiro_seq  where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and parcela <> 0 and cddivida=0 and cdsubdivida=0 and pagamento is null group by tributo", conn)
        sql.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        sql.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        sql.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        sql.Fill(ds)
        FrmDesmembramentoTributos.DataGridDetalhes.Rows.Clear()
        Dim dRow As DataRow
        For Each dRow In ds.Tables(0).Rows
            ' The order in which cells are added fixes the column indexes used elsewhere: 0
            ' checkbox, 1 tax code, 2 description, 3 amount.
            Dim dgvrow As New DataGridViewRow
            Dim ChkTrib As New DataGridViewCheckBoxCell
            ChkTrib.Value = False
            dgvrow.Cells.Add(ChkTrib)
            Dim Trib As New DataGridViewTextBoxCell
            Trib.Value = dRow("tributo").ToString
            dgvrow.Cells.Add(Trib)
            Dim Tribut As New DataGridViewTextBoxCell
            ' The description is looked up with the global WkExercicio, not the ano argument, and
            ' each row costs one extra query.
            Tribut.Value = BuscaTributo(WkExercicio, sistema, dRow("tributo").ToString)
            dgvrow.Cells.Add(Tribut)
            Dim Dt As New DataGridViewTextBoxCell
            ' dRow(1) is the unnamed sum(valor) column.
            Dt.Value = dRow(1).ToString
            dgvrow.Cells.Add(Dt)
            FrmDesmembramentoTributos.DataGridDetalhes.Rows.Add(dgvrow)
            dgvrow = Nothing
        Next
        ' Recomputes the totals so all three boxes match the new rows, none of which is checked
        ' yet.
        SomarValor()
    End Sub
    ''' <summary>
    ''' Returns the tb_tributos description for the exercise, system and code. ExecuteScalar gives
    ''' Nothing when no row matches, which leaves the grid cell empty.
    ''' </summary>
    Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim cmdMyd As New SqlCommand("", conn)
        cmdMyd.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        cmdMyd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim nome As String = cmdMyd.ExecuteScalar
        ' Closing here means AlimentaTributos opens and closes the connection once per grid row.
        conn.Close()
        Return nome
    End Function
    ''' <summary>
    ''' Sums column 3 over all rows and over the checked rows, and the final value is total minus
    ''' selected. Example: 100,00 checked and 40,00 unchecked give selected 100,00, total 140,00 and
    ''' final 40,00.
    ''' </summary>
    Sub SomarValor()
        Dim soma As Decimal = 0.0
        Dim soma_selecao As Decimal = 0.0
        Dim dgvnew As DataGridViewRow

        For Each dgvnew In FrmDesmembramentoTributos.DataGridDetalhes.Rows
            ' Unchecked cells hold the False set in AlimentaTributos, so every row has a value to
            ' compare.
            If dgvnew.Cells(0).Value = True Then
                soma_selecao = soma_selecao + dgvnew.Cells(3).Value
            End If

            soma = soma + dgvnew.Cells(3).Value
        Next

        ' FormatNumber rounds to two decimals using the current culture's separators.
        FrmDesmembramentoTributos.TxtValorSelecionado.Text = FormatNumber(soma_selecao, 2)
        FrmDesmembramentoTributos.TxtValorTotal.Text = FormatNumber(soma, 2)
        FrmDesmembramentoTributos.TxtValorFinal.Text = FormatNumber(soma - soma_selecao, 2)
    End Sub
    ''' <summary>
    ''' Splits each checked row in turn. The return is "Erro" once any checked item fails, and an
    ''' empty string when nothing is checked or none fails.
    ''' </summary>
    Function BuscaTributosDesmembrar(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer)
        Dim tributo As Integer = 0
        Dim retorno As String = ""
        Try
            For Each dgvnew As DataGridViewRow In FrmDesmembramentoTributos.DataGridDetalhes.Rows
                If dgvnew.Cells(0).Value = True Then
                    ' Column 1 holds the tax code as text, and assigning it to the Integer
                    ' converts it.
                    tributo = dgvnew.Cells(1).Value
                    ' Each call commits its own transaction, so items split before a later failure
                    ' stay split.
                    If executadesmembramento(sistema, seqsistema, exercicio, tributo) <> "" Then retorno = "Erro"
                End If
            Next

            Return retorno

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Splits one tax item off every open, non-debt installment of the year: each matching detail
    ''' row yields a new installment entry with the next free cdsubdivida, and its amount leaves the
    ''' base entry.
    ''' Example: base installment 150,00 with this item at 40,00 gives a new 40,00 entry and leaves
    ''' 110,00.
    ''' </summary>
    Function executadesmembramento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer, ByVal tributo As Integer)
        ' Declared outside the Try so that the handler can roll it back.
        Dim transacao As SqlTransaction = Nothing
        Try
            Dim valor As Decimal = 0.0
            Dim Parcela As Integer = 0
            Dim Mes As Integer = 0
            Dim subtributo As Integer = 1

            Dim ds As New DataSet
            ' Uses the same filters as AlimentaTributos, narrowed to one tax item, and is loaded
            ' before the transaction begins.
            Dim sql As New SqlDataAdapter("Select * from tb_cadastro_financeiro_seq  where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and parcela <> 0 and cddivida=0 and cdsubdivida=0 and tributo=@tributo and pagamento is null", conn)
            sql.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sql.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sql.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
            sql.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            sql.Fill(ds)
            ' One transaction over the tax's installments: a failure on any of them leaves them
            ' all as they were, so a retry splits each one once.
            If conn.State = ConnectionState.Closed Then conn.Open()
            transacao = conn.BeginTransaction()
            For Each dRow As DataRow In ds.Tables(0).Rows
                valor = dRow("valor").ToString
                Parcela = dRow("parcela").ToString
                Mes = dRow("mes").ToString

                ' Gets the next free cdsubdivida for this installment as the highest existing one
                ' plus 1. Example: with only the base entry (0) present this gives 1, and after
                ' another item was split from the same installment it gives 2.
                Dim buscasub As New SqlCommand("Select isnull(max(cdsubdivida),0) + 1 from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema and ano = @ano and mes = @mes and parcela = @parcela and cddivida=0", conn)
                buscasub.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                buscasub.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                buscasub.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                buscasub.Parameters.Add("@mes", SqlDbType.Int).Value = Mes
                buscasub.Parameters.Add("@parcela", SqlDbType.Int).Value = Parcela
                ' SqlClient refuses a command on a connection with a pending local transaction
                ' unless the command carries it, so each command here sets Transaction.
                buscasub.Transaction = transacao
                If conn.State = ConnectionState.Closed Then conn.Open()
                subtributo = buscasub.ExecuteScalar()

                Dim cmdMyd5 As New SqlCommand("", conn)
                With cmdMyd5
                    ' Copies the installment's base entry (cddivida 0, cdsubdivida 0) with its
                    ' taxpayer, due date and register fields, but stores the new cdsubdivida and
                    ' this item's amount.
                    .CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida,livro_numero,livro_folha,ano_certidao,numero_certidao) SELECT contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida," & subtributo & ",@WvalorTrib,vencimento,data_inscricao_divida,livro_numero,livro_folha,ano_certidao,numero_certidao FROM tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & exercicio & " and mes = " & Mes & " and parcela = " & Parcela & " and cddivida=0 and cdsubdivida=0"
                    .Parameters.Add("@WvalorTrib", SqlDbType.Decimal).Value = valor
                    .Transaction = transacao
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    .ExecuteNonQuery()
                End With

                Dim cmdMyd2 As New SqlCommand("", conn)
                ' Uses the same installment key as the insert, so the amount taken from the base
                ' entry equals the amount put into the new one, and the installment's total stays
                ' the same.
                cmdMyd2.CommandText = "update tb_cadastro_financeiro set valor = valor - @wvalor where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & exercicio & " and mes = " & Mes & " and parcela = " & Parcela & " and cddivida=0 and cdsubdivida=0"
                cmdMyd2.Parameters.Add("@wvalor", SqlDbType.Decimal).Value = valor
                cmdMyd2.Transaction = transacao
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmdMyd2.ExecuteNonQuery()

                Dim cmdMyd3 As New SqlCommand("", conn)
                ' Marking the detail rows with the new cdsubdivida takes them out of the filters
                ' above and in AlimentaTributos, so the same amount is not split again on a second
                ' run.
                cmdMyd3.CommandText = "update tb_cadastro_financeiro_seq set cdsubdivida=" & subtributo & " where sistema = " & sistema & " and seqsistema = " & seqsistema & " and ano = " & exercicio & " and mes = " & Mes & " and parcela = " & Parcela & " and cddivida=0 and cdsubdivida=0 and tributo = " & tributo
                cmdMyd3.Transaction = transacao
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmdMyd3.ExecuteNonQuery()
            Next
            ' Commits only after every installment has been handled. The connection is closed only
            ' on this success path.
            transacao.Commit()
            conn.Close()

            Return ""

        Catch ex As Exception
            ' transacao is Nothing when the failure came before BeginTransaction. The rollback has
            ' its own Try so that a failure there does not replace the message shown below.
            If Not IsNothing(transacao) Then
                Try : transacao.Rollback() : Catch : End Try
            End If
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Records one row in tb_desmembramento_tributo with the three totals, the current time and the
    ''' user WkCodUsuario, without touching the installments. There is no handler, so a failed
    ''' insert raises to the caller.
    ''' </summary>
    Sub GravarDesmembramento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal valor_total As Decimal, ByVal valor_selecao As Decimal, ByVal valor_final As Decimal)

        Dim cmdMyd4 As New SqlCommand("", conn)
        cmdMyd4.CommandText = "INSERT INTO tb_desmembramento_tributo(sistema,seqsistema,ano,valor_total,valor_selecao,valor_final,data_geracao,usuario) VALUES (@sistema,@seqsistema,@ano,@valor_total,@valor_selecao,@valor_final,@data_geracao,@usuario)"

        cmdMyd4.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmdMyd4.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        cmdMyd4.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmdMyd4.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
        cmdMyd4.Parameters.Add("@valor_selecao", SqlDbType.Decimal).Value = valor_selecao
        cmdMyd4.Parameters.Add("@valor_final", SqlDbType.Decimal).Value = valor_final
        cmdMyd4.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
        cmdMyd4.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario

        If conn.State = ConnectionState.Closed Then conn.Open()
        cmdMyd4.ExecuteNonQuery()
        conn.Close()

    End Sub

End Class
