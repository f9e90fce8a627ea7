' Runs a reconciliation report over financial installment records in a chosen date range. Each
' installment's recorded paid value is compared with the total of its linked sequence rows. The
' query is built from the form's options, run on the shared connection and bound to the grid, and
' the grid's two value columns are then summed into total boxes. The date text boxes are filled
' either by typing, with slashes added as the user types, or from the date pickers. On load, the
' bank combo is filled from the bank table for the optional bank filter.
Imports System.Data.OleDb

Public Class FrmInconsistenciaResumoFinanceiro


    ''' <summary>
    ''' Stops at the first empty date box, so no query runs without both bounds.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Try

            If TxtDataIni.Text = "" Then
                MsgBox("Data Inicial Obrigatória!")
                TxtDataIni.Focus()
                Exit Sub
            End If

            If TxtDataFin.Text = "" Then
                MsgBox("Data Final Obrigatória!")
                TxtDataFin.Focus()
                Exit Sub
            End If

            Dim Dt As New DataSet

            ' Pg_Seq is summed per installment key from the sequence rows. For example, one row
            ' with valor_pago 100, juros 5, multa 2 and desconto 1, other fields 0, gives 106.
            Dim SQL As String = "SELECT f.sistema,f.seqsistema,f.ano,f.mes,f.parcela,f.cddivida,f.cdsubdivida,f.valor_pago as Pg_Finan, " & _
                "SUM(seq.valor_pago+(seq.valor_correcao+seq.valor_juros+seq.valor_multa+seq.valor_outros+seq.valor_honorarios)-seq.valor_desconto) as Pg_Seq from tb_cadastro_financeiro as f " & _
                "inner join tb_cadastro_financeiro_seq as seq on  f.sistema = seq.sistema and f.seqsistema = seq.seqsistema and f.ano = seq.ano and f.mes = seq.mes and f.parcela = seq.parcela and f.cddivida = seq.cddivida and f.cdsubdivida = seq.cdsubdivida  where "

            ' Both date bounds are inclusive. The radio button chooses whether they apply to the
            ' payment date or the credit date.
            If RaPagamento.Checked = True Then
                SQL = SQL + " f.pagamento >= @dataini and f.pagamento <= @datafin"
            Else
                SQL = SQL + " f.data_credito >= @dataini and f.data_credito <= @datafin"
            End If

            ' The same empty-text test gates the matching parameter further down, so the SQL
            ' placeholder and its parameter are always added together.
            If Not CmbBanco.Text = "" Then
                SQL = SQL + " and f.id_banco_baixa=@banco"
            End If

            SQL = SQL + " GROUP BY f.sistema,f.seqsistema,f.ano,f.mes,f.parcela,f.cddivida,f.cdsubdivida,f.valor_pago"
            ' The grouped query becomes a subquery here, so only installments whose recorded
            ' payment differs from the sequence total are kept.
            If Me.CkInconsistencia.Checked = True Then
                SQL = "SELECT * FROM (" + SQL + ") as tb1 WHERE Pg_Finan <> Pg_Seq"
            End If

            ' The date texts are passed as Date-typed parameters and the bank id as Int, instead
            ' of being joined into the SQL.
            Dim cmd As New SqlClient.SqlCommand(SQL, conn)
            cmd.Parameters.Add("@dataini", SqlDbType.Date).Value = TxtDataIni.Text
            cmd.Parameters.Add("@datafin", SqlDbType.Date).Value = TxtDataFin.Text
            If Not CmbBanco.Text = "" Then
                cmd.Parameters.Add("@banco", SqlDbType.Int).Value = CmbBanco.SelectedValue
            End If

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                Dim da1 As New SqlClient.SqlDataAdapter(cmd)
                Dt.EnforceConstraints = False
                da1.Fill(Dt)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' The shared connection is closed even if it was already open before this handler
                ' ran.
                conn.Close()
                cmd.Dispose()
            End Try
            ' When Fill fails, Dt has no tables, so this throws and the outer Catch reports the
            ' error.
            Grid.DataSource = Dt
            Grid.DataMember = Dt.Tables(0).ToString
            Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            SomarValorGrid()
            MsgBox("Final da Operação!")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The indexes follow the SELECT column order: seven key columns (0–6), then Pg_Finan at 7 and
    ''' Pg_Seq at 8. They stay the same when the inconsistency wrapper uses SELECT *.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim valor As Decimal
        Dim valor1 As Decimal
        For Each row As DataGridViewRow In Grid.Rows
            valor = valor + row.Cells(7).Value
            valor1 = valor1 + row.Cells(8).Value
        Next
        TxtTotalFinan.Text = valor
        TxtTotalSeq.Text = valor1
    End Sub
   
    ''' <summary>
    ''' Copies the picker's displayed text into the date box that the query reads.
    ''' </summary>
    Private Sub dtDataInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataInicial.ValueChanged
        TxtDataIni.Text = dtDataInicial.Text
    End Sub

    Private Sub dtDataFinal_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDataFinal.ValueChanged
        TxtDataFin.Text = dtDataFinal.Text
    End Sub

    Private Sub TxtDataIni_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataIni.TextChanged

    End Sub
   
    ''' <summary>
    ''' Key codes that SoNumeros turns into 0 are suppressed. At lengths 2 and 5, any key except
    ''' backspace (8) first appends a slash, so typing 1,2,0,3 yields "12/03".
    ''' </summary>
    Private Sub TxtDataIni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataIni.KeyPress
        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataIni.Text) = 2 Or Len(TxtDataIni.Text) = 5) And KeyAscii <> 8 Then
            TxtDataIni.Text = TxtDataIni.Text + "/"
            ' Puts the caret after the added slash so typing goes on at the end.
            TxtDataIni.SelectionStart = Len(TxtDataIni.Text) + 1
        End If
    End Sub

    Private Sub TxtDataFin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDataFin.TextChanged

    End Sub

    ''' <summary>
    ''' The connection is used without an explicit Open. The data adapter opens and closes a closed
    ''' connection itself during Fill.
    ''' </summary>
    Public Sub AlimentaBanco()
        Try
            Dim da1 As New SqlClient.SqlDataAdapter("select id,banco + ' - ' + agencia + ' - ' + descricao as nomeadd from tb_cadbanc order by descricao", conn)
            Dim ds As New DataSet
            da1.Fill(ds)
            Me.CmbBanco.DataSource = ds.Tables(0).DefaultView
            Me.CmbBanco.DisplayMember = "nomeadd"
            Me.CmbBanco.ValueMember = "id"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub TxtDataFin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDataFin.KeyPress

        Dim KeyAscii As Int16 = CShort(Asc(e.KeyChar))
        KeyAscii = ValidaTextBox.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        If (Len(TxtDataFin.Text) = 2 Or Len(TxtDataFin.Text) = 5) And KeyAscii <> 8 Then
            TxtDataFin.Text = TxtDataFin.Text + "/"
            TxtDataFin.SelectionStart = Len(TxtDataFin.Text) + 1
        End If
    End Sub

    Private Sub TxtDataIni_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataIni.LostFocus
        ValidaData(TxtDataIni, TxtDataIni.Text)
    End Sub

    Private Sub TxtDataFin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDataFin.LostFocus
        ValidaData(TxtDataFin, TxtDataFin.Text)
    End Sub

    Private Sub FrmInconsistenciaResumoFinanceiro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AlimentaBanco()
        ' Starts the form with no bank chosen, so the first search runs without the bank filter.
        Me.CmbBanco.SelectedValue = -1
    End Sub

    Private Sub CmbBanco_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbBanco.KeyUp
        ' Delete clears the bank choice, which drops the bank filter from the next search.
        If e.KeyCode = Keys.Delete Then
            Me.CmbBanco.SelectedIndex = -1
        End If
    End Sub
End Class
