''' <summary>
''' Loads the enforcement debt items of one certificate into the form's grid and lets the user write
''' one registry book and page onto the checked items. Rows arrive checked and can be toggled all at
''' once; a check step reports whether any checked row already carries a book or page. Saving then
''' walks the checked grid rows and, for each, updates the financial register and the enforcement
''' detail table using the same key columns. Every method acts on the default instance of
''' FrmExecucao_LivroFolha, and all database work shares the connection conn, which the save step
''' opens when closed and closes after every item.
''' </summary>
Public Class dbExecucao_LivroFolha

    ''' <summary>
    ''' Clears only the year, certificate and book inputs; rows already in the grid stay as loaded.
    ''' </summary>
    Sub Limpar()
        FrmExecucao_LivroFolha.TxtExercicio.Text = ""
        FrmExecucao_LivroFolha.TxtCertidao.Text = ""
        FrmExecucao_LivroFolha.TxtLivro.Text = ""
    End Sub

    ''' <summary>
    ''' Reads the detail rows of the certificate matching both the year and the number, and turns
    ''' each one into a grid row built cell by cell.
    ''' </summary>
    Sub ConsultaDivida(ByVal exercicio As Integer, ByVal certidao As Integer)

        ' Refresh forces the loading picture to paint before the query blocks the UI thread.
        FrmExecucao_LivroFolha.PictureCarregando.Visible = True
        FrmExecucao_LivroFolha.PictureCarregando.Refresh()

        Dim col1 As DataGridViewCheckBoxCell
        Dim col2 As DataGridViewCell
        Dim col3 As DataGridViewCell
        Dim col4 As DataGridViewCell
        Dim col5 As DataGridViewCell
        Dim col6 As DataGridViewCell
        Dim col7 As DataGridViewCell
        Dim col8 As DataGridViewCell
        Dim col9 As DataGridViewCell
        Dim col10 As DataGridViewCell
        Dim col11 As DataGridViewCell
        Dim col12 As DataGridViewCell
        Dim col13 As DataGridViewCell
        Dim col14 As DataGridViewCell


        Dim ds As New DataSet
        ' Rows with a null sistema are excluded, and the ordering groups the items by taxpayer and
        ' then by debt and instalment.
        Dim sql As String = "Select * from tb_execucao_debitos_det where not sistema is null"
        sql += " and ano_certidao = @ano_certidao"
        sql += " and numero_certidao = @numero_certidao"
        sql += " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
        Try
            Dim da As New SqlClient.SqlDataAdapter(sql, conn)
            da.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.BigInt).Value = certidao
            da.Fill(ds)
            ' The grid is cleared only after Fill succeeds, so a failed query leaves the previous
            ' rows in place.
            FrmExecucao_LivroFolha.GridItens.Rows.Clear()
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim linha As New DataGridViewRow
                ' Cells are added in the grid's column order, since later methods read them back
                ' by column name; fifteen cells are added per row.
                col1 = New DataGridViewCheckBoxCell()
                ' Every loaded item starts checked, so saving without unchecking touches all of
                ' them.
                col1.Value = True
                linha.Cells.Add(col1)
                col2 = New DataGridViewTextBoxCell()
                col2.Value = dr("livro").ToString()
                linha.Cells.Add(col2)
                col3 = New DataGridViewTextBoxCell()
                col3.Value = dr("folha").ToString()
                linha.Cells.Add(col3)
                col4 = New DataGridViewTextBoxCell()
                col4.Value = dr("contribuinte").ToString()
                linha.Cells.Add(col4)
                col5 = New DataGridViewTextBoxCell()
                col5.Value = dr("sistema").ToString()
                linha.Cells.Add(col5)
                col6 = New DataGridViewTextBoxCell()
                col6.Value = dr("seqsistema").ToString()
                linha.Cells.Add(col6)
                col7 = New DataGridViewTextBoxCell()
                col7.Value = dr("ano").ToString()
                linha.Cells.Add(col7)
                col8 = New DataGridViewTextBoxCell()
                col8.Value = dr("mes").ToString()
                linha.Cells.Add(col8)
                col9 = New DataGridViewTextBoxCell()
                col9.Value = dr("parcela").ToString()
                linha.Cells.Add(col9)
                col10 = New DataGridViewTextBoxCell()
                col10.Value = dr("cddivida").ToString()
                linha.Cells.Add(col10)
                col11 = New DataGridViewTextBoxCell()
                col11.Value = dr("cdsubdivida").ToString()
                linha.Cells.Add(col11)
                col12 = New DataGridViewTextBoxCell()
                col12.Value = dr("valor").ToString()
                linha.Cells.Add(col12)
                col13 = New DataGridViewTextBoxCell()
                col13.Value = dr("vencimento").ToString()
                linha.Cells.Add(col13)
                col14 = New DataGridViewTextBoxCell()
                col14.Value = dr("valor_sugerido").ToString()
                linha.Cells.Add(col14)
                Dim col15 As New DataGridViewTextBoxCell
                ' A null registration date shows as empty text.
                If Not IsDBNull(dr("data_inscricao")) Then
                    col15.Value = dr("data_inscricao").ToString()
                Else
                    col15.Value = ""
                End If
                linha.Cells.Add(col15)

                FrmExecucao_LivroFolha.GridItens.Rows.Add(linha)

                ' DoEvents runs once per row so the form repaints and stays responsive while long
                ' certificates load.
                System.Windows.Forms.Application.DoEvents()
                linha = Nothing
            Next


            FrmExecucao_LivroFolha.PictureCarregando.Visible = False
            FrmExecucao_LivroFolha.PictureCarregando.Refresh()

        Catch ex As Exception
            ' An error partway through the loop leaves the rows added so far in the grid.
            FrmExecucao_LivroFolha.PictureCarregando.Visible = False
            FrmExecucao_LivroFolha.PictureCarregando.Refresh()
            MsgBox("Erro na Consulta!")
        End Try

    End Sub

    ''' <summary>
    ''' Sets the seleciona cell of every row to the given value.
    ''' </summary>
    Sub MarcarTodos(ByVal opcao As Boolean)
        For Each r As DataGridViewRow In FrmExecucao_LivroFolha.GridItens.Rows
            If opcao = True Then
                r.Cells("seleciona").Value = True
            Else
                r.Cells("seleciona").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns "S" when at least one checked row has a book or page number above zero, otherwise an
    ''' empty string; unchecked rows are ignored.
    ''' </summary>
    Function VerificaLivroFolha() As Object
        Dim Flag As String
        Try
            Flag = ""
            For Each r As DataGridViewRow In FrmExecucao_LivroFolha.GridItens.Rows
                If r.Cells("seleciona").Value = True Then
                    ' Either value alone is enough, so a row with book 0 and page 12 still sets
                    ' the flag.
                    If Val(r.Cells("livro").Value) > 0 Then Flag = "S"
                    If Val(r.Cells("folha").Value) > 0 Then Flag = "S"
                End If
            Next
            Return Flag
        Catch : Return ""
        End Try
    End Function

    ''' <summary>
    ''' Saves the given book and page on every checked row, one GravaLivroFolha call per row.
    ''' </summary>
    Function AtualizarRegistros(ByVal Livro As Integer, ByVal Folha As Integer) As Object
        Dim ret As String
        Try
            ret = ""
            For Each r As DataGridViewRow In FrmExecucao_LivroFolha.GridItens.Rows
                If r.Cells("seleciona").Value = True Then
                    ' The cadastro cell supplies the seqsistema key used by both updates.
                    ret = GravaLivroFolha(Livro, Folha, r.Cells("sistema").Value, r.Cells("cadastro").Value, r.Cells("ano").Value, r.Cells("mes").Value, r.Cells("parcela").Value, r.Cells("cddivida").Value, r.Cells("cdsubdivida").Value)
                    ' A failed row shows a message, and the loop moves on to the next row.
                    If ret <> "" Then
                        MsgBox("Erro na Atualização")
                    End If
                End If
            Next
            ' ret is overwritten on each checked row, so it reflects only the last one saved:
            ' fail, fail, then success returns "".
            Return ret
        Catch
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Writes the book and page onto the item identified by the seven key columns, returning "" on
    ''' success and "Erro" on any failure.
    ''' </summary>
    Function GravaLivroFolha(ByVal livro As Integer, ByVal folha As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer) As Object

        ' State 0 is ConnectionState.Closed, so the connection is opened only if it is not already
        ' open.
        If conn.State = 0 Then conn.Open()

        Dim erro As String = ""
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim cmd2 As New SqlClient.SqlCommand("", conn)

        Try

            cmd.CommandText = "update tb_cadastro_financeiro set tb_cadastro_financeiro.livro_numero = @livro,tb_cadastro_financeiro.livro_folha = @folha where sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            cmd.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            ' The two updates run separately, so if the second one fails, the financial register
            ' keeps the values already written.
            cmd.ExecuteNonQuery()

            cmd2.CommandText = "update tb_execucao_debitos_det set tb_execucao_debitos_det.livro = @livro,tb_execucao_debitos_det.folha = @folha where sistema = @sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd2.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            cmd2.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            cmd2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd2.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd2.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd2.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd2.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            cmd2.ExecuteNonQuery()

            ' The connection is closed after every item, whether it succeeds or fails, so the next
            ' call reopens it.
            conn.Close()
            Return ""

        Catch ex As Exception
            conn.Close()
            Return "Erro"
        End Try


    End Function


End Class
