''' <summary>
''' Loads the debt items of one certificate, identified by year and number, into the form's item
''' grid. The user can tick or untick them, and a book and page number is then written back to the
''' database for the ticked rows. ConsultaDivida fills the grid from tb_execucao_debitos_det, and
''' MarcarTodos or the user set the "seleciona" column that VerificaLivroFolha and
''' AtualizarRegistros read. AtualizarRegistros calls GravaLivroFolha once per ticked row, and each
''' call updates both tb_cadastro_financeiro and tb_execucao_debitos_det. Shared state is the form
''' FrmExecucao_LivroFolha, whose grid and text boxes are read and written directly, and the
''' connection conn.
''' </summary>
Public Class dbExecucao_LivroFolha

    ''' <summary>
    ''' Resets the year, certificate and book text boxes to empty; the grid rows are left as they
    ''' are.
    ''' </summary>
    Sub Limpar()
        FrmExecucao_LivroFolha.TxtExercicio.Text = ""
        FrmExecucao_LivroFolha.TxtCertidao.Text = ""
        FrmExecucao_LivroFolha.TxtLivro.Text = ""
    End Sub

    Sub ConsultaDivida(ByVal exercicio As Integer, ByVal certidao As Integer)

        ' Shows the loading picture and repaints it at once, because the query and loop below run
        ' on the UI thread and the picture would otherwise not be drawn until they finish.
        FrmExecucao_LivroFolha.PictureCarregando.Visible = True
        FrmExecucao_LivroFolha.PictureCarregando.Refresh()

        Dim check As DataGridViewCheckBoxCell
        Dim cell1, cell2, cell3, cell5, cell6, cell7, cell8, cell10, cell11 As DataGridViewCell

        Dim Data = New DataSet()

        ' Only rows with a non-null sistema are listed, sorted by taxpayer, sequence, year, debt
        ' code, sub-code, month and installment, so one taxpayer's items appear together.
        Dim searchQuery = "Select * from tb_execucao_debitos_det where not sistema is null"
        searchQuery = searchQuery & " and ano_certidao = @ano_certidao"
        searchQuery = searchQuery & " and numero_certidao = @numero_certidao"
        searchQuery = searchQuery & " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        Try

            ' SqlDataAdapter opens a closed connection for Fill and closes it again afterwards, so
            ' no explicit Open is needed here.
            Dim dataAdapter = New SqlClient.SqlDataAdapter(searchQuery, conn)
            dataAdapter.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = exercicio
            dataAdapter.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = certidao

            dataAdapter.Fill(Data)

            ' The grid is cleared only after Fill succeeds, so a failed query leaves the previous
            ' rows on screen.
            FrmExecucao_LivroFolha.GridItens.Rows.Clear()

            For Each row As DataRow In Data.Tables(0).Rows
                ' Cells are added by position, not by column name, so their order must match the
                ' grid's column order: tick box, livro, folha, contribuinte, sistema, seqsistema,
                ' ano, mes, parcela, cddivida, cdsubdivida, valor, vencimento, valor_sugerido,
                ' data_inscricao.
                Dim data_row = New DataGridViewRow()


                check = New DataGridViewCheckBoxCell
                ' Every loaded item starts ticked, so by default an update applies to all items of
                ' the certificate.
                check.Value = True
                data_row.Cells.Add(check)

                cell1 = New DataGridViewTextBoxCell()
                cell1.Value = row("livro").ToString
                data_row.Cells.Add(cell1)

                cell2 = New DataGridViewTextBoxCell()
                cell2.Value = row("folha").ToString
                data_row.Cells.Add(cell2)

                cell3 = New DataGridViewTextBoxCell
                cell3.Value = row("contribuinte").ToString
                data_row.Cells.Add(cell3)

                cell5 = New DataGridViewTextBoxCell
                cell5.Value = row("sistema").ToString
                data_row.Cells.Add(cell5)

                cell6 = New DataGridViewTextBoxCell
                cell6.Value = row("seqsistema").ToString
                data_row.Cells.Add(cell6)

                cell7 = New DataGridViewTextBoxCell
                cell7.Value = row("ano").ToString
                data_row.Cells.Add(cell7)

                cell8 = New DataGridViewTextBoxCell
                cell8.Value = row("mes").ToString
                data_row.Cells.Add(cell8)

                cell8 = New DataGridViewTextBoxCell
                cell8.Value = row("parcela").ToString
                data_row.Cells.Add(cell8)

                cell8 = New DataGridViewTextBoxCell
                cell8.Value = row("cddivida").ToString
                data_row.Cells.Add(cell8)

                cell8 = New DataGridViewTextBoxCell
                cell8.Value = row("cdsubdivida").ToString
                data_row.Cells.Add(cell8)

                cell10 = New DataGridViewTextBoxCell
                cell10.Value = row("valor").ToString
                data_row.Cells.Add(cell10)

                cell10 = New DataGridViewTextBoxCell
                cell10.Value = row("vencimento").ToString
                data_row.Cells.Add(cell10)

                cell10 = New DataGridViewTextBoxCell
                cell10.Value = row("valor_sugerido").ToString
                data_row.Cells.Add(cell10)

                cell11 = New DataGridViewTextBoxCell
                ' A null registration date is shown as an empty cell.
                If Not IsDBNull(row("data_inscricao")) Then
                    cell11.Value = row("data_inscricao").ToString
                Else
                    cell11.Value = ""
                End If
                data_row.Cells.Add(cell11)

                FrmExecucao_LivroFolha.GridItens.Rows.Add(data_row)

                ' Lets the form process pending messages after each row, so the grid paints
                ' progressively while it loads; the form also stays responsive to the user during
                ' the loop.
                My.Application.DoEvents()

                data_row = Nothing
            Next

            FrmExecucao_LivroFolha.PictureCarregando.Visible = False
            FrmExecucao_LivroFolha.PictureCarregando.Refresh()


        Catch ex As Exception

            ' On any error the loading picture is hidden as on success, then a generic message is
            ' shown and the exception detail is discarded.
            FrmExecucao_LivroFolha.PictureCarregando.Visible = False
            FrmExecucao_LivroFolha.PictureCarregando.Refresh()

            MsgBox("Erro na Consulta!")
        End Try
    End Sub


    ''' <summary>
    ''' Sets the "seleciona" cell of each grid row to opcao: True ticks all rows, False unticks
    ''' them.
    ''' </summary>
    Sub MarcarTodos(ByVal opcao As Boolean)

        For Each dr As DataGridViewRow In FrmExecucao_LivroFolha.GridItens.Rows
            If opcao Then
                dr.Cells("seleciona").Value = True
            Else
                dr.Cells("seleciona").Value = False
            End If

        Next
    End Sub

    ''' <summary>
    ''' Returns "S" when at least one ticked row already has a livro or folha above zero, and
    ''' otherwise an empty string, also on exception. Val turns empty or non-numeric text into 0, so
    ''' such cells count as unset; for example, livro "0" with folha "12" gives "S".
    ''' </summary>
    Function VerificaLivroFolha()
        Dim stRetorno As String

        Try
            stRetorno = ""
            For Each dr As DataGridViewRow In FrmExecucao_LivroFolha.GridItens.Rows
                If dr.Cells("seleciona").Value = True Then
                    If Val(dr.Cells("livro").Value) > 0 Then
                        stRetorno = "S"
                    End If
                    If Val(dr.Cells("folha").Value) > 0 Then
                        stRetorno = "S"
                    End If

                End If
            Next
            Return stRetorno

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Writes Livro and Folha for each ticked row by passing that row's key cells to
    ''' GravaLivroFolha. stRetorno is replaced on every call, so the return value reflects only the
    ''' last ticked row, while each failing row shows its own message. A conversion error, such as
    ''' CInt on an empty cell, jumps to the catch and returns "Erro" after the earlier rows have
    ''' already been written.
    ''' </summary>
    Function AtualizarRegistros(ByVal Livro As Integer, ByVal Folha As Integer)
        Dim stRetorno As String

        Try
            stRetorno = ""
            For Each dr As DataGridViewRow In FrmExecucao_LivroFolha.GridItens.Rows
                If dr.Cells("seleciona").Value = True Then

                    stRetorno = GravaLivroFolha(Livro, Folha, dr.Cells("sistema").Value,
                                                dr.Cells("cadastro").Value, CInt(dr.Cells("ano").Value),
                                                CInt(dr.Cells("mes").Value), CInt(dr.Cells("parcela").Value),
                                                CInt(dr.Cells("cddivida").Value), CInt(dr.Cells("cdsubdivida").Value))
                    If stRetorno <> "" Then
                        MsgBox("Erro na Atualização")
                    End If

                End If
            Next
            Return stRetorno

        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Applies the same book and page to one debt item in two tables, matched on the seven key
    ''' columns sistema, seqsistema, ano, mes, parcela, cddivida and cdsubdivida. Returns "" on
    ''' success and "Erro" on any exception.
    ''' </summary>
    Function GravaLivroFolha(ByVal livro As Integer, ByVal folha As Integer, ByVal sistema As Integer,
                             ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer,
                             ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        ' Opens the connection only when it is closed; both exit paths below close it, so each
        ' call opens and closes conn once.
        If conn.State = ConnectionState.Closed Then conn.Open()

        Dim sql As String = ""
        sql = "update tb_cadastro_financeiro set tb_cadastro_financeiro.livro_numero = @livro,tb_cadastro_financeiro.livro_folha = @folha where sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

        Dim sqlD As String = ""
        sqlD = "update tb_execucao_debitos_det set tb_execucao_debitos_det.livro = @livro,tb_execucao_debitos_det.folha = @folha where sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"



        Dim myWrite As New SqlClient.SqlCommand("", conn)
        Dim myWriteD As New SqlClient.SqlCommand("", conn)

        Try

            myWrite.CommandText = sql
            myWrite.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            myWrite.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            myWrite.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            myWrite.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            myWrite.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            myWrite.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            myWrite.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            myWrite.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            myWrite.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' If this first update throws, control goes straight to the catch and the second
            ' update is not run.
            myWrite.ExecuteNonQuery()

            myWriteD.CommandText = sqlD
            myWriteD.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            myWriteD.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            myWriteD.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            myWriteD.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            myWriteD.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            myWriteD.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            myWriteD.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            myWriteD.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            myWriteD.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' If this second update throws, the first one has already been executed and stays in
            ' effect; the catch only closes the connection and reports "Erro".
            myWriteD.ExecuteNonQuery()

            conn.Close()

            Return ""

        Catch ex As Exception

            conn.Close()
            Return "Erro"

        End Try

    End Function

End Class
