''' <summary>
''' Back end of FrmLivroDivida: generates the book of active debt (tb_livro_divida) of an
''' exercise from the open, not yet inscribed installments of tb_cadastro_financeiro, and copies
''' book, page and inscription date back onto them. It fills the form's default instance and
''' shares the global conn.
''' </summary>
Public Class dbLivroDivida

    Public Sub AlimentaSistema()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmLivroDivida.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmLivroDivida.CmbSistema.DisplayMember = "coluna12"
            FrmLivroDivida.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The working exercise, inscribed on its last day, every system, no options.</summary>
    Public Sub limpar()
        FrmLivroDivida.CmbSistema.SelectedIndex = -1
        FrmLivroDivida.TxtExercicio.Text = WkExercicio
        FrmLivroDivida.ChAnteriores.Checked = False
        FrmLivroDivida.ChManual.Checked = False
        FrmLivroDivida.TxtObservacao.Text = ""
        FrmLivroDivida.TxtDataInscricao.Value = New Date(WkExercicio, 12, 31)
    End Sub

    ''' <summary>The next book number of the exercise: one above its highest standing book, or 1.</summary>
    Public Function NumeroLivro(exercicio As Integer) As Integer
        Dim cmd As New SqlClient.SqlCommand("Select isnull(max(livro),0) + 1 from tb_livro_divida where exercicio = @exercicio and dt_exclusao is null", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim numero As Integer = cmd.ExecuteScalar()
        conn.Close()
        Return numero
    End Function

    ''' <summary>
    ''' Writes book livro of exercicio: the unpaid installments (parcela above 0) of that year, or
    ''' of earlier years with anteriores "S", of one system or of all (sistema 0), not inscribed
    ''' yet; with manual, only the debts included by hand (FrmInclusao_Divida) that no book holds.
    ''' A page takes the installments of 11 registrations, and a registration is not split over
    ''' pages. Returns the number of installments written.
    ''' </summary>
    Public Function Gerar(livro As Integer, exercicio As Integer, data_inscricao As Date, sistema As Integer, observacao As String, anteriores As String, manual As Boolean, descricao As String) As Integer
        Dim sql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor from tb_cadastro_financeiro where parcela > 0 and pagamento is null"
        sql &= If(anteriores = "S", " and ano < @exercicio", " and ano = @exercicio")
        sql &= If(manual, " and not data_inclusao_divida is null and livro_numero is null", " and data_inscricao_divida is null")
        If sistema <> 0 Then sql &= " and sistema = @sistema"
        sql &= " order by sistema,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        da.SelectCommand.CommandTimeout = 120
        da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        Dim dt As New DataTable
        da.Fill(dt)

        Dim folha As Integer = 1, cadastros As Integer = 0, anterior As String = "", gravados As Integer = 0
        For Each row As DataRow In dt.Rows
            Dim cadastro As String = row("sistema") & "-" & row("seqsistema")
            If cadastro <> anterior Then
                If cadastros = 11 Then
                    folha += 1
                    cadastros = 0
                End If
                cadastros += 1
                anterior = cadastro
            End If
            Dim cmd As New SqlClient.SqlCommand("insert into tb_livro_divida(exercicio,livro,folha,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,data_inscricao_divida,dt_geracao,usuario,observacao,descricao)" &
                " values (@exercicio,@livro,@folha,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@data_inscricao_divida,@dt_geracao,@usuario,@observacao,@descricao)", conn)
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
            cmd.Parameters.Add("@folha", SqlDbType.Int).Value = folha
            For Each c In {"contribuinte", "sistema", "seqsistema", "ano", "mes", "parcela", "cddivida", "cdsubdivida", "vencimento", "valor"}
                cmd.Parameters.AddWithValue("@" & c, row(c))
            Next
            cmd.Parameters.Add("@data_inscricao_divida", SqlDbType.Date).Value = data_inscricao
            cmd.Parameters.Add("@dt_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar, 255).Value = descricao
            If dbCancelamento_Divida.Executar(cmd) = "" Then gravados += 1
            My.Application.DoEvents()
        Next
        Return gravados
    End Function

    ''' <summary>Copies book, page and inscription date of book livro onto its installments.</summary>
    Public Sub ATUALIZAR_CADASTRO_FINANCEIRO(exercicio As Integer, livro As Integer)
        Dim cmd As New SqlClient.SqlCommand("UPDATE tb_cadastro_financeiro SET livro_numero = l.livro, livro_folha = l.folha, data_inscricao_divida = l.data_inscricao_divida FROM tb_cadastro_financeiro f INNER JOIN tb_livro_divida l ON f.sistema = l.sistema AND f.seqsistema = l.seqsistema AND f.ano = l.ano AND f.mes = l.mes AND f.parcela = l.parcela AND f.cddivida = l.cddivida AND f.cdsubdivida = l.cdsubdivida " &
                                            "WHERE l.exercicio = @exercicio and l.livro = @livro and l.dt_exclusao is null", conn)
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@livro", SqlDbType.Int).Value = livro
        If dbCancelamento_Divida.Executar(cmd) <> "" Then MsgBox("Erro na atualização do financeiro!")
    End Sub
End Class
