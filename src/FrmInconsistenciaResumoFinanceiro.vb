Imports System.Data.SqlClient

''' <summary>
''' The search builds a single query from the period, the date kind, the bank and the mismatch
''' option, binds the result to the grid, and then totals two of its columns. The bank list must be
''' loaded on Load before a bank can be chosen.
''' </summary>
Public Class FrmInconsistenciaResumoFinanceiro
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Both date boxes must be filled before any query is built.
            If TxtDataIni.Text = "" Then
                MsgBox("Data Inicial Obrigatória!")
                TxtDataIni.Focus()
                Return
            End If
            If TxtDataFin.Text = "" Then
                MsgBox("Data Final Obrigatória!")
                TxtDataFin.Focus()
                Return
            End If

            Dim DsFin As New DataSet

            Dim Sql As String
            ' Pg_Seq adds each detail row's paid amount to its correction, interest, fine, other
            ' and fee amounts, subtracts the discount, and sums this over every detail row sharing
            ' the seven key columns. For example, rows of 100+10-5 and 50+0-0 give Pg_Seq 155. The
            ' inner join leaves out installments that have no detail rows.
            Sql = "SELECT f.sistema,f.seqsistema,f.ano,f.mes,f.parcela,f.cddivida,f.cdsubdivida,f.valor_pago as Pg_Finan, " _
                & "SUM(seq.valor_pago+(seq.valor_correcao+seq.valor_juros+seq.valor_multa+seq.valor_outros+seq.valor_honorarios)-seq.valor_desconto) as Pg_Seq " _
                & "from tb_cadastro_financeiro as f " _
                & "inner join tb_cadastro_financeiro_seq as seq on " _
                & " f.sistema = seq.sistema and f.seqsistema = seq.seqsistema and f.ano = seq.ano and f.mes = seq.mes and f.parcela = seq.parcela and f.cddivida = seq.cddivida and f.cdsubdivida = seq.cdsubdivida " _
                & " where "

            ' Both bounds are inclusive, and the column is either the payment date or the credit
            ' date.
            If RaPagamento.Checked Then
                Sql = Sql & " f.pagamento >= @dataini and f.pagamento <= @datafin"
            Else
                Sql = Sql & " f.data_credito >= @dataini and f.data_credito <= @datafin"
            End If

            ' The bank condition and its parameter are both added only when the combo shows text,
            ' so the two checks must stay in step.
            If CmbBanco.Text <> "" Then
                Sql = Sql & " and f.id_banco_baixa=@banco"
            End If

            ' valor_pago is also grouped so it can be selected beside the aggregate, since it is
            ' one value per installment key.
            Sql = Sql & " GROUP BY f.sistema,f.seqsistema,f.ano,f.mes,f.parcela,f.cddivida,f.cdsubdivida,f.valor_pago"
            If CkInconsistencia.Checked Then
                ' Wrapping the query in a derived table lets the outer WHERE compare the alias
                ' Pg_Seq, which the grouped query itself cannot reference.
                Sql = "SELECT * FROM (" & Sql & ") as tb1 WHERE Pg_Finan <> Pg_Seq"
            End If

            Dim da As New SqlCommand(Sql, CadSis.conn)
            da.Parameters.Add("@dataini", SqlDbType.Date).Value = TxtDataIni.Text
            da.Parameters.Add("@datafin", SqlDbType.Date).Value = TxtDataFin.Text

            If CmbBanco.Text <> "" Then
                ' SelectedValue is the id column of tb_cadbanc, set as ValueMember in
                ' AlimentaBanco.
                da.Parameters.Add("@banco", SqlDbType.Int).Value = CmbBanco.SelectedValue
            End If

            Try
                ' The shared CadSis.conn is opened only if it is closed, and the Finally block
                ' closes it again.
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If

                Dim oda As New SqlDataAdapter(da)
                DsFin.EnforceConstraints = False
                oda.Fill(DsFin)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)

            Catch ex As Exception
                MsgBox(ex.Message)

            Finally
                CadSis.conn.Close()
                da.Dispose()
            End Try
            ' The grid binds to the first table filled. Its column order follows the SELECT list,
            ' and SomarValorGrid depends on that order.
            Grid.DataSource = DsFin
            Grid.DataMember = DsFin.Tables(0).ToString

            Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells


            SomarValorGrid()

            MsgBox("Final da Operação!")

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Cell indexes 7 and 8 are Pg_Finan and Pg_Seq, the eighth and ninth selected columns, so
    ''' reordering the SELECT shifts them. With no rows, both totals stay 0.
    ''' </summary>
    Sub SomarValorGrid()
        Dim xtot, totseq As Decimal

        For Each row As DataGridViewRow In Grid.Rows
            xtot = xtot + row.Cells(7).Value

            totseq = totseq + row.Cells(8).Value

        Next
        TxtTotalFinan.Text = xtot
        TxtTotalSeq.Text = totseq
    End Sub

    ''' <summary>
    ''' Copying the picker's text means a picked date and a typed date end up in the same box that
    ''' the query reads.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(sender As Object, e As EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(sender As Object, e As EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataIni_TextChanged(sender As Object, e As EventArgs) Handles TxtDataIni.TextChanged

    End Sub

    ''' <summary>
    ''' Keys for which ValidaTextBox.SoNumeros returns 0 are swallowed. After two or five characters
    ''' a slash is appended before the new key, so typing 01012024 yields 01/01/2024. Code 8 skips
    ''' the slash.
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim iTecla As Short
        iTecla = Asc(e.KeyChar)

        iTecla = ValidaTextBox.SoNumeros(iTecla)

        If iTecla = 0 Then
            e.Handled = True
        End If


        If ((Len(TxtDataIni.Text) = 2) Or (Len(TxtDataIni.Text) = 5)) And (iTecla <> 8) Then
            TxtDataIni.Text = TxtDataIni.Text + "/"
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(sender As Object, e As EventArgs) Handles TxtDataFin.TextChanged

    End Sub
    Sub AlimentaBanco()
        Try

            ' The display text joins bank, branch and description, and the rows are sorted by
            ' description.
            Dim da As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            Me.CmbBanco.DataSource = ds.Tables(0).DefaultView
            Me.CmbBanco.DisplayMember = "nomeadd"
            Me.CmbBanco.ValueMember = "id"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TxtDataFin_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDataFin.KeyPress
        Dim iTecla As Short
        iTecla = Asc(e.KeyChar)

        iTecla = ValidaTextBox.SoNumeros(iTecla)

        If iTecla = 0 Then
            e.Handled = True
        End If


        If ((Len(TxtDataFin.Text) = 2) Or (Len(TxtDataFin.Text) = 5)) And (iTecla <> 8) Then
            TxtDataFin.Text = TxtDataFin.Text + "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(sender As Object, e As EventArgs) Handles TxtDataIni.LostFocus
        CadSis.ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(sender As Object, e As EventArgs) Handles TxtDataFin.LostFocus
        CadSis.ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    ''' <summary>
    ''' The list is bound first, so the following line acts on the bound combo.
    ''' </summary>
    Private Sub FrmInconsistenciaResumoFinanceiro_Load(sender As Object, e As EventArgs) Handles Me.Load
        AlimentaBanco()
        CmbBanco.SelectedValue = -1
    End Sub

    Private Sub CmbBanco_KeyUp(sender As Object, e As KeyEventArgs) Handles CmbBanco.KeyUp
        ' Clearing the selection in a DropDownList empties its Text, so the next search drops the
        ' bank condition.
        If e.KeyCode = Keys.Delete Then
            CmbBanco.SelectedIndex = -1
        End If
    End Sub
End Class
