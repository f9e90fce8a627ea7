Imports System.Data.SqlClient
''' <summary>
''' Drives the service-order form FrmIptuOS through its default instance. The fill methods bind its
''' combo boxes, Carregar and the Move methods copy one tb_iptu_os row into its controls, and
''' Gravar, the delete methods and EncerrarOS write back. Every command runs on the shared conn,
''' opening it only when it is closed and closing it afterwards, so a method called while another
''' holds conn open (Carregar inside a Move) works on the same open connection.
''' </summary>
Public Class dbIptuOS
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Resets every input to its blank state before a new order is typed or a stored one is shown.
    ''' Carregar calls it first, so no value from the previously shown order survives in a field the
    ''' stored row leaves empty.
    ''' </summary>
    Public Sub Limpar()
        With FrmIptuOS
            .dtDataAbertura.Value = Now
            ' The occurrence selection falls back to the first list entry rather than to no
            ' selection, so AlimentaOcorrencia must have filled the list first; setting index 0 on
            ' an empty list throws.
            .cmbOcorrencia.SelectedIndex = 0
            .cmbServico.SelectedIndex = -1
            .txtValorServico.Text = "0,00"
            .txtQtdParcelas.Text = "1"
            .TxtAnoCobranca.Text = ""
            .TxtMesCobranca.Text = ""
            .cmbPrioridade.SelectedIndex = -1
            .txtContribuinteReq.Text = ""
            .cmbContribuinteReq.SelectedValue = -1
            .txtCadastroLigacao.Clear()
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtID.Clear()
            ' The billing year ends up as the current year, replacing the blank set a few
            ' assignments earlier; the month stays blank.
            .TxtAnoCobranca.Text = Year(Now)
            .TxtMesCobranca.Text = ""
            .dtPrevisaoConclusao.Value = Today
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
            .txtObservacao.Clear()
            .GrOS.Enabled = True
            .GrLig.Enabled = True
            .TxtVencimento.Value = Now
            .TxtQuantidade.Text = ""
            .TxtValorTotal.Text = "0,00"
            .TxtHorimetroInicial.Text = ""
            .TxtHorimetroFinal.Text = ""
            .TxtGuiaLancada.Text = ""
        End With
    End Sub
    ''' <summary>
    ''' Clears only the property block (registration, owner and address) and leaves the requester
    ''' and service fields as they are. LimparCadLigacao does the same but keeps the registration
    ''' number text.
    ''' </summary>
    Public Sub LimparDadosImovel()
        With FrmIptuOS
            .txtCadastroLigacao.Clear()
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
        End With
    End Sub
    ''' <summary>
    ''' Loads one order by id into the form. The row must exist: with no match Rows(0) throws, and
    ''' the exception reaches the caller after Limpar has already emptied the form.
    ''' </summary>
    Public Sub Carregar(ByVal id As Integer)
        Try
            Dim row As DataRow
            Dim dtsIptuOS As New DataSet
            Dim dtaIptuOS As SqlClient.SqlDataAdapter
            Limpar()
            dtaIptuOS = New SqlClient.SqlDataAdapter("Select * from tb_iptu_os where id = @id", conn)
            dtaIptuOS.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            ' Fill opens conn itself when it is closed and returns it to its earlier state, so
            ' this works whether or not a Move method already opened it.
            dtaIptuOS.Fill(dtsIptuOS)

            row = dtsIptuOS.Tables(0).Rows(0)
            With FrmIptuOS
                .txtID.Text = row("id").ToString
                ' The stored opening time goes through its text form and CDate, so it is parsed
                ' back under the current culture.
                .dtDataAbertura.Value = CDate(row("data_hora_abertura").ToString)
                .cmbOcorrencia.SelectedValue = row("codigo_ocorrencia").ToString
                .cmbServico.SelectedValue = row("codigo_servico").ToString
                .txtContribuinteReq.Text = row("contribuinte_requerente").ToString
                ' The requester combo is moved only when the stored requester is not blank, so a
                ' NULL column leaves the combo as Limpar set it.
                If Not (.txtContribuinteReq.Text = "") Then
                    .cmbContribuinteReq.SelectedValue = .txtContribuinteReq.Text
                End If
                .txtCadastroLigacao.Text = row("cadastro_iptu").ToString
                ' When a registration is stored, its owner is selected and CarregaCadLigacao fills
                ' the address. The requester text was already set above, so CarregaCadLigacao will
                ' not replace a stored requester with the property owner.
                If Not (.txtCadastroLigacao.Text = "") Then
                    .cmbContribuinteLig.SelectedValue = .txtCadastroLigacao.Text
                    CarregaCadLigacao(.txtCadastroLigacao.Text)
                End If
                .txtValorServico.Text = row("valor_servico").ToString
                .txtQtdParcelas.Text = row("qtd_parcela").ToString
                .TxtAnoCobranca.Text = row("ano_inicio_cobranca").ToString
                .TxtMesCobranca.Text = row("mes_inicio_cobranca").ToString
                ' The stored priority is used as a list position, so prioridade must hold a number
                ' within the combo's item range; for example "2" selects the third entry.
                .cmbPrioridade.SelectedIndex = row("prioridade").ToString
                .dtPrevisaoConclusao.Value = CDate(row("previsao_conclusao").ToString)
                .txtObservacao.Text = row("observacoes").ToString
                ' Orders saved without an installment number show installment 1.
                If IsDBNull(row("parcela")) Then
                    .TxtParcela.Text = 1
                Else
                    .TxtParcela.Text = row("parcela").ToString
                End If
                ' The occurrence selection is finally decided from sistema, replacing the one made
                ' from codigo_ocorrencia above. NULL or 2 selects the first entry, and any other
                ' value selects the second.
                If IsDBNull(row("sistema")) Then
                    .cmbOcorrencia.SelectedIndex = 0
                Else
                    If row("sistema") = 2 Then
                        .cmbOcorrencia.SelectedIndex = 0
                    Else
                        .cmbOcorrencia.SelectedIndex = 1
                    End If
                End If
                .TxtQuantidade.Text = row("quantidade").ToString

                .TxtValorTotal.Text = row("valor_total").ToString

                .TxtHorimetroInicial.Text = row("horimetro_inicial").ToString
                .TxtHorimetroFinal.Text = row("horimetro_final").ToString
                .TxtGuiaLancada.Text = row("guia_lancada").ToString
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Fills the property address fields for one registration in the current exercise WkExercicio.
    ''' Any failure is swallowed, including a registration with no row for that year, so the fields
    ''' keep what they held and the caller gets no signal.
    ''' </summary>
    Public Sub CarregaCadLigacao(ByVal cadastro As Integer)
        Try
            Dim row As DataRow
            Dim dtsIptuOS As New DataSet
            Dim dtaIptuOS As SqlClient.SqlDataAdapter


            ' Street and number, and city and state abbreviation, are joined into single strings
            ' in SQL. With SQL Server's default null concatenation, one NULL part makes the whole
            ' string NULL, and the IsDBNull checks below then skip it.
            Dim cmdBlog As New SqlClient.SqlCommand("SELECT tb_cadastro_iptu.contribuinte, ( CAST ( tb_logradouro.nome AS VARCHAR (100)) + ', ' + CAST ( tb_cadastro_iptu.numero AS VARCHAR (100))) AS logradouro, tb_cadastro_iptu.bairro, tb_cadastro_iptu.complemento, ( CAST ( tb_cidades.CidNome AS VARCHAR (100)) + ' - ' + CAST ( tb_estados.EstadoSigla AS VARCHAR (100))) AS cidade FROM tb_cadastro_iptu LEFT JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo LEFT JOIN tb_logradouro ON tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo LEFT JOIN tb_cidades ON tb_cadastro_iptu.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_cadastro_iptu.uf = tb_estados.EstadoID AND tb_cidades.EstadoID = tb_estados.EstadoID WHERE tb_cadastro_iptu.cadastro = @cadastro and exercicio=@exercicio", conn)

            cmdBlog.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmdBlog.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            dtaIptuOS = New SqlClient.SqlDataAdapter(cmdBlog)
            dtaIptuOS.Fill(dtsIptuOS)

            row = dtsIptuOS.Tables(0).Rows(0)
            With FrmIptuOS
                ' The property owner becomes the requester only when no requester was typed or
                ' loaded, so within this method an existing requester is never overwritten.
                If .txtContribuinteReq.Text = "" Then
                    .txtContribuinteReq.Text = row("contribuinte")
                    .cmbContribuinteReq.SelectedValue = row("contribuinte")
                End If

                ' Each address field is written only when its column has a value, so a NULL keeps
                ' whatever the field already held.
                If Not IsDBNull(row("logradouro")) Then
                    .txtLogradouro.Text = row("logradouro").ToString
                End If
                If Not IsDBNull(row("bairro")) Then
                    .txtBairro.Text = row("bairro").ToString
                End If
                If Not IsDBNull(row("complemento")) Then
                    .txtComplemento.Text = row("complemento").ToString
                End If
                If Not IsDBNull(row("cidade")) Then
                    .txtCidade.Text = row("cidade").ToString
                End If
            End With
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Looks up the fee of a tributo in tb_tributos for the current exercise and the given sistema.
    ''' For example, a stored valor of 150.00 returns 150. The caller sees 0 when no row matches,
    ''' when valor is NULL, and on any error alike.
    ''' </summary>
    Public Function BuscaValorServico(ByVal sistema As Integer, ByVal tributo As Integer)
        Dim retorno As Decimal
        Try
            retorno = 0
            Dim row As DataRow
            Dim dtsdtsAliquota As New DataSet
            Dim dtsAliquota As SqlClient.SqlDataAdapter
            Dim cmdBlog As New SqlClient.SqlCommand("SELECT valor from tb_tributos where exercicio=@exercicio and sistema=@sistema and tributo=@tributo", conn)
            cmdBlog.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            cmdBlog.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmdBlog.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            dtsAliquota = New SqlClient.SqlDataAdapter(cmdBlog)
            dtsAliquota.Fill(dtsdtsAliquota)
            row = dtsdtsAliquota.Tables(0).Rows(0)

            With FrmIptuOS
                If Not IsDBNull(row("valor")) Then
                    ' valor passes through its text form and CDec, which reads it with the current
                    ' culture's decimal separator.
                    retorno = CDec(row("valor").ToString)
                End If
            End With
            BuscaValorServico = retorno
        Catch ex As Exception
            BuscaValorServico = 0
        End Try
    End Function
    ''' <summary>
    ''' Clears the property owner and address but keeps txtCadastroLigacao, so the typed
    ''' registration number can be looked up again.
    ''' </summary>
    Public Sub LimparCadLigacao()

        With FrmIptuOS
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
        End With
    End Sub
    ''' <summary>
    ''' Loads the order with the lowest id. The count runs first so that Carregar is called only
    ''' when the table has rows. ExecuteScalar then returns the first id of the ascending list.
    ''' Deleted orders are reached too, since dtexclusao is not tested. Errors, including those from
    ''' Carregar, are swallowed and the form keeps its contents.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim existe As Integer
            cmd.CommandText = "Select count(*) from tb_iptu_os"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            existe = cmd.ExecuteScalar()
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Carregar runs while conn is still open, so its adapter uses that connection and
                ' leaves it open for the Close that follows.
                Carregar(CType(cmd.ExecuteScalar(), Integer))
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the nearest order below id. Descending order plus ExecuteScalar taking the first value
    ''' give the largest smaller id; for example, with ids 3, 5 and 9 and id 5, order 3 is loaded.
    ''' With nothing below, the count is 0 and the form stays as it is.
    ''' </summary>
    Public Sub MoveAnterior(ByVal id As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim existe As Integer
            cmd.CommandText = "Select count(*) from tb_iptu_os where id < " & id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            existe = cmd.ExecuteScalar()
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os where id < " & id & " order by id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(CType(cmd.ExecuteScalar(), Integer))
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the nearest order above id. Ascending order makes the first value the smallest larger
    ''' id; for example, with ids 3, 5 and 9 and id 5, order 9 is loaded. At the highest id nothing
    ''' changes.
    ''' </summary>
    Public Sub MoveProximo(ByVal id As Integer)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim existe As Integer
            cmd.CommandText = "Select count(*) from tb_iptu_os where id > " & id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            existe = cmd.ExecuteScalar()
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os where id > " & id & " order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(CType(cmd.ExecuteScalar(), Integer))
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the order with the highest id, the first value of the descending list. An empty table
    ''' leaves the form unchanged.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim existe As Integer
            cmd.CommandText = "Select count(*) from tb_iptu_os"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            existe = cmd.ExecuteScalar()
            conn.Close()
            If existe > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os Order By id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(CType(cmd.ExecuteScalar(), Integer))
                conn.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Counts tb_cadastro_financeiro rows for this contributor, guia number (seqsistema) and
    ''' installment, under sistema 2 and the fixed cddivida and cdsubdivida values, where pagamento
    ''' or data_inscricao_divida is set. A result above 0 means at least one such row exists. Errors
    ''' are not caught here.
    ''' </summary>
    Public Function VerificaPagamento(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)
        Dim pagamento As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer
        pagamento.CommandText = "Select count(*) from tb_cadastro_financeiro where contribuinte=@contribuinte and seqsistema = @numero_guia AND sistema = 2 and (not pagamento is null or not data_inscricao_divida is null) and cddivida=0 and cdsubdivida=1 and parcela=@parcela"
        pagamento.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        pagamento.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        pagamento.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        pagamento.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        retorno = pagamento.ExecuteScalar()
        conn.Close()
        Return retorno
    End Function
    ''' <summary>
    ''' Removes the billing entries of one guia installment in two steps: first the
    ''' tb_cadastro_financeiro_seq rows, then the tb_cadastro_financeiro rows, using the same
    ''' contributor, seqsistema, installment and fixed filters. The order matters, because the first
    ''' delete finds its rows through a join on seven shared key columns, which would match nothing
    ''' once the financeiro rows were gone.
    ''' </summary>
    Public Sub DeletaFinanSeq(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)
        Dim cmdDelete As New SqlClient.SqlCommand("", conn)
        cmdDelete.Dispose()
        'Delete Financeiro Seq
        cmdDelete.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.sistema=2 and finan.cddivida=0 and finan.cdsubdivida=1 and finan.parcela=@parcela"
        cmdDelete.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        cmdDelete.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmdDelete.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdDelete.ExecuteNonQuery()
        conn.Close()
        ' The second statement reuses the same command object. Its first three parameters stay in
        ' the collection, which is why the new ones carry a 1 suffix instead of repeating the
        ' names.
        cmdDelete.Dispose()
        'Delete Financeiro
        cmdDelete.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 AND sistema=2 and cddivida=0 and cdsubdivida=1 and parcela=@parcela1"
        cmdDelete.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
        cmdDelete.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
        cmdDelete.Parameters.Add("@parcela1", SqlDbType.Int).Value = parcela
        cmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdDelete.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Marks the order deleted by stamping dtexclusao with the current time and usuario_exclusao
    ''' with WkCodUsuario. The row stays in tb_iptu_os, and AlimentaGrid and BuscaOS then skip it
    ''' because they require dtexclusao to be NULL.
    ''' </summary>
    Public Sub DeletaRegistro(ByVal id As Integer)
        Dim cmdDelete As New SqlClient.SqlCommand("", conn)
        cmdDelete.CommandText = "update tb_iptu_os set dtexclusao=@data,usuario_exclusao=@usuario WHERE id = " & id
        cmdDelete.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmdDelete.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdDelete.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Stamps dtexclusao on every tb_iptu_os_parcelas row whose id_os is this order, the same
    ''' marking DeletaRegistro applies to the order itself.
    ''' </summary>
    Public Sub DeletaRegistroItens(ByVal id As Integer)
        Dim cmdDelete As New SqlClient.SqlCommand("", conn)
        cmdDelete.CommandText = "update tb_iptu_os_parcelas set dtexclusao=@data WHERE id_os = " & id
        cmdDelete.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmdDelete.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdDelete.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns the next installment number for a guia (seqsistema) in a given year and month: the
    ''' highest stored parcela plus 1, so 3 gives 4. When no row matches, MAX yields NULL, adding 1
    ''' to it raises an error, and the catch closes conn and returns 1.
    ''' </summary>
    Public Function BuscaParcela(ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim detbarras As New SqlClient.SqlCommand("", conn)
            Dim retorno As Integer = 0
            detbarras.CommandText = "Select max(parcela) from tb_cadastro_financeiro WHERE sistema = 2 and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and cddivida = 0 and cdsubdivida = 1"
            detbarras.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            retorno = detbarras.ExecuteScalar() + 1
            conn.Close()
            Return retorno
        Catch ex As Exception
            conn.Close()
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Inserts a new order when status is "N" and otherwise updates the order with the given id.
    ''' The update changes only notes, amounts, installments, billing start, due date, quantity,
    ''' horimeter readings and guia_lancada. Service, occurrence, property, requester, priority,
    ''' forecast, opening time and sistema keep the values written at insert. Errors are rethrown to
    ''' the caller.
    ''' </summary>
    Public Function Gravar(ByVal id As String, ByVal data_hora_abertura As String, ByVal codigo_servico As String, ByVal codigo_ocorrencia As String, ByVal cadastro_ligacao As String, ByVal observacoes As String, ByVal valor_servico As Decimal, ByVal qtd_parcela As String, ByVal prioridade As String, ByVal previsao_conclusao As String, ByVal contribuinte_requerente As Double, ByVal ano_inicio_cobranca As String, ByVal mes_inicio_cobranca As String, ByVal status As String, ByVal vencimento As Date, ByVal parcela As Integer, ByVal quantidade As Integer, ByVal valor_total As Decimal, ByVal horimetro_inicial As String, ByVal horimetro_final As String, ByVal guia_lancada As String, ByVal sistema As Integer)
        Try
            Dim retorno As Double = 0
            Dim sqlCom As New SqlClient.SqlCommand("", conn)
            If status = "N" Then
                sqlCom.CommandText = "INSERT INTO tb_iptu_os (data_hora_abertura, usuario_abertura, codigo_servico, codigo_ocorrencia, cadastro_iptu, observacoes, valor_servico, qtd_parcela, prioridade, previsao_conclusao,contribuinte_requerente,ano_inicio_cobranca,mes_inicio_cobranca,vencimento,parcela,quantidade,valor_total,horimetro_inicial,horimetro_final,guia_lancada,sistema) VALUES (@data_hora_abertura, @usuario_abertura, @codigo_servico, @codigo_ocorrencia, @cadastro_ligacao, @observacoes, @valor_servico, @qtd_parcela, @prioridade, @previsao_conclusao,@contribuinte_requerente,@ano_inicio_cobranca,@mes_inicio_cobranca,@vencimento,@parcela,@quantidade,@valor_total,@horimetro_inicial,@horimetro_final,@guia_lancada,@sistema)"
            Else
                sqlCom.CommandText = "UPDATE tb_iptu_os set  observacoes = @observacoes,valor_servico=@valor_servico,qtd_parcela=@qtd_parcela,ano_inicio_cobranca=@ano_inicio_cobranca,mes_inicio_cobranca=@mes_inicio_cobranca,vencimento=@vencimento,parcela=@parcela,quantidade=@quantidade,valor_total=@valor_total,horimetro_inicial=@horimetro_inicial,horimetro_final=@horimetro_final,guia_lancada=@guia_lancada where id = @id"

                ' id arrives as text and is converted to BigInt when the command executes, so a
                ' non-numeric id fails at ExecuteNonQuery.
                sqlCom.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            End If
            If status = "N" Then
                sqlCom.Parameters.Add("@data_hora_abertura", SqlDbType.DateTime).Value = data_hora_abertura
                sqlCom.Parameters.Add("@usuario_abertura", SqlDbType.Int).Value = WkCodUsuario
                sqlCom.Parameters.Add("@codigo_servico", SqlDbType.Int).Value = codigo_servico
                sqlCom.Parameters.Add("@codigo_ocorrencia", SqlDbType.Int).Value = codigo_ocorrencia
                ' A blank registration is stored as NULL, so an order can be saved without a
                ' property.
                If Not cadastro_ligacao = "" Then
                    sqlCom.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = cadastro_ligacao
                Else
                    sqlCom.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = DBNull.Value
                End If
                sqlCom.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                sqlCom.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
                ' qtd_parcela and the codes arrive as text and become integers only when the
                ' command executes, so a non-numeric entry fails there and reaches the caller
                ' through the rethrow.
                sqlCom.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
                sqlCom.Parameters.Add("@prioridade", SqlDbType.VarChar).Value = prioridade
                sqlCom.Parameters.Add("@previsao_conclusao", SqlDbType.DateTime).Value = previsao_conclusao
                sqlCom.Parameters.Add("@contribuinte_requerente", SqlDbType.BigInt).Value = contribuinte_requerente
                ' A blank billing year or month is stored as NULL rather than 0, in both the
                ' insert and the update.
                If Not ano_inicio_cobranca = "" Then
                    sqlCom.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = ano_inicio_cobranca
                Else
                    sqlCom.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                If Not mes_inicio_cobranca = "" Then
                    sqlCom.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = mes_inicio_cobranca
                Else
                    sqlCom.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If

                sqlCom.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                sqlCom.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                sqlCom.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
                sqlCom.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
                sqlCom.Parameters.Add("@horimetro_inicial", SqlDbType.VarChar).Value = horimetro_inicial
                sqlCom.Parameters.Add("@horimetro_final", SqlDbType.VarChar).Value = horimetro_final
                sqlCom.Parameters.Add("@guia_lancada", SqlDbType.VarChar).Value = guia_lancada
                sqlCom.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Else
                sqlCom.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                sqlCom.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
                sqlCom.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
                If Not ano_inicio_cobranca = "" Then
                    sqlCom.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = ano_inicio_cobranca
                Else
                    sqlCom.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                If Not mes_inicio_cobranca = "" Then
                    sqlCom.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = mes_inicio_cobranca
                Else
                    sqlCom.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                sqlCom.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                sqlCom.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                sqlCom.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
                sqlCom.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
                sqlCom.Parameters.Add("@horimetro_inicial", SqlDbType.VarChar).Value = horimetro_inicial
                sqlCom.Parameters.Add("@horimetro_final", SqlDbType.VarChar).Value = horimetro_final
                sqlCom.Parameters.Add("@guia_lancada", SqlDbType.VarChar).Value = guia_lancada
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            ' ExecuteNonQuery returns the number of rows affected, so a value above 0 means the
            ' write happened and fIdentity is asked for the identity.
            retorno = sqlCom.ExecuteNonQuery()
            If retorno > 0 Then
                ' fIdentity must run before conn is closed. @@IDENTITY belongs to the open
                ' session, and a new session would have no identity to return.
                retorno = fIdentity()
            End If
            ' Status "A" keeps the id already on the form. Any other status writes retorno into
            ' txtID, which after an insert is the new order's id.
            If Not status = "A" Then
                FrmIptuOS.txtID.Text = retorno
            End If
            conn.Close()
            If status = "N" Then
                MsgBox("Ordem de Serviço gravada com sucesso!", vbInformation)
            Else
                MsgBox("Ordem de Serviço alterada com sucesso!", vbInformation)
            End If
            status = ""
            Return ""
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Inserts one tb_receitas_diversas row for the contributor with a single installment, the
    ''' current time in both data and data_exclusao, and WkCodUsuario as usuario. It then returns
    ''' the row's identity from fIdentity while conn is still open. A write of no rows returns 0,
    ''' and any error returns the text Erro instead of a number, so callers must test for both.
    ''' </summary>
    Public Function GravarRecDiver(ByVal data_emissao As Date, ByVal contribuinte As Integer, ByVal valor_total As Decimal, ByVal descricao As String, ByVal data_vencimento As Date)
        Dim sqlCom As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer = 0
        Try
            sqlCom.CommandText = "INSERT INTO tb_receitas_diversas(data_emissao,contribuinte,valor_total,descricao,data,usuario,data_exclusao,data_vencimento,quantidade_parcela) values (@data_emissao,@contribuinte,@valor_total,@descricao,@data,@usuario,@data_exclusao,@data_vencimento,@quantidade_parcela)"
            sqlCom.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            sqlCom.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            sqlCom.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
            sqlCom.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            sqlCom.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            sqlCom.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            sqlCom.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = DateTime.Now
            sqlCom.Parameters.Add("@data_vencimento", SqlDbType.Date).Value = data_vencimento
            sqlCom.Parameters.Add("@quantidade_parcela", SqlDbType.Int).Value = 1
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            retorno = sqlCom.ExecuteNonQuery()
            If retorno > 0 Then
                retorno = fIdentity()
            End If
            conn.Close()
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    Public Function fIdentity() As Integer
        Try
            Dim retorno As Integer
            Dim dtsTmp As New DataSet
            Dim dtaTmp As SqlClient.SqlDataAdapter
            dtaTmp = New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            dtaTmp.Fill(dtsTmp)
            retorno = Integer.Parse(dtsTmp.Tables(0).Rows(0).Item(0).ToString())

            Return retorno
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Binds cmbServico to the tributos of one sistema in the current exercise, shown by descricao
    ''' and valued by tributo. SelectedValue is therefore the tributo code, the key Carregar selects
    ''' by and BuscaValorServico takes.
    ''' </summary>
    Public Sub AlimentaServico(ByVal sistema As Integer)

        Try
            Dim sqlcmd As New SqlClient.SqlDataAdapter("select tributo, descricao from tb_tributos where sistema = " & sistema & " and exercicio = " & WkExercicio & " order by descricao", conn)
            Dim dts As New DataSet
            sqlcmd.Fill(dts)
            With FrmIptuOS
                ' DataSource is set before DisplayMember and ValueMember, so the members are
                ' applied to the freshly bound view.
                .cmbServico.DataSource = dts.Tables(0).DefaultView
                .cmbServico.DisplayMember = "descricao"
                .cmbServico.ValueMember = "tributo"
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Binds cmbOcorrencia to every tb_anormalidade_iptu entry sorted by descricao and valued by
    ''' codigo. Limpar and Carregar select entries 0 and 1 of this sorted list by position.
    ''' </summary>
    Public Sub AlimentaOcorrencia()

        Try
            Dim sqlcmd As New SqlClient.SqlDataAdapter("select codigo, descricao from tb_anormalidade_iptu order by descricao", conn)
            Dim dts As New DataSet
            sqlcmd.Fill(dts)
            With FrmIptuOS
                .cmbOcorrencia.DataSource = dts.Tables(0).DefaultView
                .cmbOcorrencia.DisplayMember = "descricao"
                .cmbOcorrencia.ValueMember = "codigo"
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Lists the orders not marked deleted in the grid, with the service description and requester
    ''' name. The tb_tributos conditions sit in the LEFT JOIN, so an order whose service has no
    ''' tb_tributos row for its sistema and opening year is still listed. Errors outside the fill
    ''' are swallowed.
    ''' </summary>
    Public Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim ds As New DataSet
            Dim sqlSel As String = "SELECT dbo.tb_iptu_os.id, dbo.tb_iptu_os.data_hora_abertura, dbo.tb_iptu_os.codigo_servico, dbo.tb_tributos.descricao AS servico, dbo.tb_iptu_os.contribuinte_requerente, dbo.tb_contribuinte.nome, dbo.tb_iptu_os.cadastro_iptu, dbo.tb_iptu_os.valor_servico, dbo.tb_iptu_os.qtd_parcela, dbo.tb_iptu_os.ano_inicio_cobranca, dbo.tb_iptu_os.mes_inicio_cobranca, dbo.tb_iptu_os.prioridade, dbo.tb_iptu_os.previsao_conclusao, dbo.tb_iptu_os.data_liberacao, dbo.tb_iptu_os.concluido, dbo.tb_iptu_os.conclusao, dbo.tb_iptu_os.observacoes FROM dbo.tb_iptu_os LEFT JOIN dbo.tb_tributos ON dbo.tb_iptu_os.codigo_servico = dbo.tb_tributos.tributo AND tb_tributos.sistema = tb_iptu_os.sistema AND tb_tributos.exercicio = YEAR ( tb_iptu_os.data_hora_abertura ) LEFT JOIN dbo.tb_contribuinte ON dbo.tb_iptu_os.contribuinte_requerente = dbo.tb_contribuinte.codigo WHERE dbo.tb_iptu_os.dtexclusao is null"

            Dim objCmd As New SqlClient.SqlCommand(sqlSel, conn)

            Try
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(objCmd)
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' A fill failure is only shown in a message box; the code below then binds
                ' whatever ds holds.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                objCmd.Dispose()
            End Try

            grid.DataSource = ds
            ' DataMember takes the table's name, which Fill gives the default "Table".
            grid.DataMember = ds.Tables(0).ToString()

            ' Column filters are removed so a refreshed list is not hidden by an earlier filter,
            ' and ClearFindOnClose empties the find text when the find panel closes.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are set up by position, which follows the SELECT list. Adding or reordering
            ' selected columns moves these captions and widths onto other fields, and columns from
            ' index 10 on keep the grid defaults.
            grid1.Columns(0).Caption = "N.º OS"
            grid1.Columns(0).Width = 40
            grid1.Columns(0).Visible = True
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Data Abertura"
            grid1.Columns(1).Width = 80
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False


            grid1.Columns(2).Caption = "Oco."
            grid1.Columns(2).Width = 40
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = ""
            grid1.Columns(3).Width = 100
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).Caption = "Serv."
            grid1.Columns(4).Width = 40
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False

            grid1.Columns(5).Caption = ""
            grid1.Columns(5).Width = 100
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False

            grid1.Columns(6).Caption = "Cod. Req."
            grid1.Columns(6).Width = 30
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False

            grid1.Columns(7).Caption = "Requerente"
            grid1.Columns(7).Width = 150
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False

            grid1.Columns(8).Caption = "Cadastro"
            grid1.Columns(8).Width = 70
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False

            grid1.Columns(9).Caption = "Valor"
            grid1.Columns(9).Width = 50
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Binds cmbContribuinteLig to the property registrations of the current exercise, shown by
    ''' owner name and valued by cadastro; Carregar selects in it by the stored registration.
    ''' Because of the LEFT JOIN, a registration with no matching contributor still appears, with a
    ''' blank name.
    ''' </summary>
    Public Sub AlimentaContribuinteLig()
        Try
            Dim sqlcmd As New SqlClient.SqlDataAdapter("SELECT tb_cadastro_iptu.cadastro, tb_contribuinte.nome FROM tb_cadastro_iptu LEFT JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo where tb_cadastro_iptu.exercicio = " & WkExercicio & " ORDER BY tb_contribuinte.nome", conn)
            Dim dts As New DataSet
            sqlcmd.Fill(dts)
            With FrmIptuOS
                .cmbContribuinteLig.DataSource = dts.Tables(0).DefaultView
                .cmbContribuinteLig.DisplayMember = "nome"
                .cmbContribuinteLig.ValueMember = "cadastro"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Binds cmbContribuinteReq to the contributors that have no dt_exclusao, shown by name and
    ''' valued by codigo.
    ''' </summary>
    Public Sub AlimentaContribuinteReq()
        Try
            Dim sqlcmd As New SqlClient.SqlDataAdapter("select codigo, nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dts As New DataSet
            sqlcmd.Fill(dts)
            With FrmIptuOS
                .cmbContribuinteReq.DataSource = dts.Tables(0).DefaultView
                .cmbContribuinteReq.DisplayMember = "nome"
                .cmbContribuinteReq.ValueMember = "codigo"
            End With
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Checks that a contributor code exists: it returns an empty string when found and the text
    ''' Erro when the count is 0. Database errors are not caught.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmdVeiculo As New SqlClient.SqlCommand("", conn)
        Dim cont As Integer
        cmdVeiculo.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmdVeiculo.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cont = cmdVeiculo.ExecuteScalar()
        conn.Close()
        If cont = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Same check for a property registration, limited to the current exercise, so a registration
    ''' that exists only in other years gives Erro.
    ''' </summary>
    Public Function BuscaContribuinteLig(ByVal codigo As Integer)
        Dim cmdLig As New SqlClient.SqlCommand("", conn)
        Dim cont As Integer
        cmdLig.CommandText = "Select count(*) from tb_cadastro_iptu where CADASTRO = " & codigo & " and exercicio = " & WkExercicio
        cmdLig.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cont = cmdLig.ExecuteScalar()
        conn.Close()
        If cont = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Searches open orders, those neither deleted nor concluded, adding an AND filter for each
    ''' non-blank argument. Each filter and its parameter are added under the same test, so the two
    ''' blocks must stay in step. Returns a DataTable, or Nothing after a message when anything
    ''' fails, for instance a non-numeric number that Convert.ToInt32 rejects.
    ''' </summary>
    Public Function BuscaOS(ByVal dataAbertura As String, ByVal numeroOS As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String)
        Try
            Dim dt As New DataTable
            ' Seleção is a bit column that is 1 on every returned row.
            Dim sqlSelOS As String = "SELECT CONVERT (BIT,'1') AS Seleção, [dbo].[tb_iptu_os].[id], [dbo].[tb_iptu_os].[data_hora_abertura], [dbo].[tb_iptu_os].[codigo_servico], [dbo].[tb_tributos].[descricao] AS servico, [dbo].[tb_iptu_os].[contribuinte_requerente], [dbo].[tb_contribuinte].[nome], [dbo].[tb_iptu_os].[cadastro_iptu], [dbo].[tb_iptu_os].[valor_servico], [dbo].[tb_iptu_os].[qtd_parcela], [dbo].[tb_iptu_os].[ano_inicio_cobranca], [dbo].[tb_iptu_os].[mes_inicio_cobranca], [dbo].[tb_iptu_os].[prioridade], [dbo].[tb_iptu_os].[previsao_conclusao], [dbo].[tb_iptu_os].[data_liberacao], [dbo].[tb_iptu_os].[concluido], [dbo].[tb_iptu_os].[conclusao], [dbo].[tb_iptu_os].[observacoes],[dbo].[tb_iptu_os].[guia_lancada] FROM [dbo].[tb_iptu_os] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_iptu_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = tb_iptu_os.sistema AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_iptu_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_iptu_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE [dbo].[tb_iptu_os].[dtexclusao] IS NULL AND [dbo].[tb_iptu_os].[concluido] IS NULL"

            If Not dataAbertura = "" Then
                sqlSelOS = sqlSelOS & " AND CAST([dbo].[tb_iptu_os].[data_hora_abertura] AS DATE) = @dataAbertura"
            End If

            If Not numeroOS = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[id] = @numeroOS"
            End If

            If Not servico = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[codigo_servico] = @servico"
            End If

            If Not contribuinte = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[contribuinte_requerente] = @contribuinte"
            End If

            If Not cadastro = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[cadastro_iptu] = @cadastro"
            End If

            Dim daOS As New System.Data.SqlClient.SqlDataAdapter(sqlSelOS, conn)

            If Not dataAbertura = "" Then
                ' The date is expected as dd/mm/yyyy text. Characters 7 to 10, 4 to 5 and 1 to 2
                ' are rearranged into yyyy-mm-dd, which SQL Server converts for the comparison
                ' with the DATE cast.
                daOS.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2)
            End If

            If Not numeroOS = "" Then
                daOS.SelectCommand.Parameters.Add("@numeroOS", SqlDbType.Int).Value = Convert.ToInt32(numeroOS)
            End If

            If Not servico = "" Then
                daOS.SelectCommand.Parameters.Add("@servico", SqlDbType.Int).Value = Convert.ToInt32(servico)
            End If

            If Not contribuinte = "" Then
                daOS.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Convert.ToInt32(contribuinte)
            End If

            If Not cadastro = "" Then
                daOS.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = Convert.ToInt32(cadastro)
            End If

            daOS.Fill(dt)

            Return dt

        Catch ex As Exception
            MsgBox("Não foi possível encontrar a OS. " & ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Concludes an order by setting concluido to the given date, conclusao to the note and
    ''' usuario_conclusao to WkCodUsuario; from then on BuscaOS no longer returns it. Returns True
    ''' on success. On failure it shows a message and returns that message box's result instead, so
    ''' only True marks success.
    ''' </summary>
    Public Function EncerrarOS(ByVal idOS As Integer, ByVal dataConclusao As Date, ByVal observacao As String)
        Try
            Dim cmdEncerra As New System.Data.SqlClient.SqlCommand("", conn)

            cmdEncerra.CommandText = "UPDATE [dbo].[tb_iptu_os] SET [dbo].[tb_iptu_os].[concluido] = @dataConclusao, [dbo].[tb_iptu_os].[conclusao] = @observacao, [dbo].[tb_iptu_os].[usuario_conclusao] = @usuarioConclusao WHERE [dbo].[tb_iptu_os].[id] = @idOS"
            cmdEncerra.Parameters.Add("@idOS", System.Data.SqlDbType.Int).Value = idOS
            cmdEncerra.Parameters.Add("@dataConclusao", System.Data.SqlDbType.DateTime).Value = dataConclusao
            cmdEncerra.Parameters.Add("@observacao", System.Data.SqlDbType.VarChar).Value = observacao
            cmdEncerra.Parameters.Add("@usuarioConclusao", System.Data.SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmdEncerra.ExecuteNonQuery()
            cmdEncerra = Nothing

            conn.Close()

            Return True
        Catch ex As Exception
            Return MsgBox("Não foi possível encerrar a OS nº " & idOS & ". " & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Builds the report list of orders with a computed status text, the same optional filters as
    ''' BuscaOS except the order number, and an ORDER BY assembled from the checked boxes. A status
    ''' other than the three named values applies no status filter, so every order is listed.
    ''' </summary>
    Public Function BuscaOSRelatorio(ByVal status As String, ByVal dataAbertura As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String, ByVal chkAbertura As CheckBox, ByVal chkConclusao As CheckBox, ByVal chkExclusao As CheckBox, ByVal chkContribuinte As CheckBox, ByVal chkLigacao As CheckBox, ByVal chkOcorrencia As CheckBox, ByVal chkServico As CheckBox, ByVal chkStatus As CheckBox, ByVal chkOS As CheckBox)
        Try
            Dim dt As New DataTable
            ' The CASE tests concluido before dtexclusao, so an order that is both concluded and
            ' deleted shows Concluído, yet it still appears under the EXCLUÍDOS filter.
            Dim sqlSelOS As String = "SELECT CASE WHEN [dbo].[tb_iptu_os].[concluido] IS NOT NULL THEN 'Concluído' WHEN [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL THEN 'Excluído' ELSE 'Aberto' END AS status, [dbo].[tb_iptu_os].[id], [dbo].[tb_iptu_os].[data_hora_abertura], CAST ( [dbo].[tb_iptu_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, CAST ( [dbo].[tb_iptu_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, [dbo].[tb_iptu_os].[cadastro_iptu], [dbo].[tb_iptu_os].[valor_total], [dbo].[tb_iptu_os].[qtd_parcela], CAST ( [dbo].[tb_iptu_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_iptu_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, [dbo].[tb_iptu_os].[prioridade], [dbo].[tb_iptu_os].[previsao_conclusao], [dbo].[tb_iptu_os].[concluido], [dbo].[tb_iptu_os].[dtexclusao],[dbo].[tb_iptu_os].[guia_lancada] FROM [dbo].[tb_iptu_os] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_iptu_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = tb_iptu_os.sistema AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_iptu_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_iptu_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE 1 = 1"

            If status = "ABERTOS" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[dtexclusao] IS NULL AND [dbo].[tb_iptu_os].[concluido] IS NULL"
            ElseIf status = "CONCLUÍDOS" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[concluido] IS NOT NULL"
            ElseIf status = "EXCLUÍDOS" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL"
            End If

            If Not dataAbertura = "" Then
                sqlSelOS = sqlSelOS & " AND CAST([dbo].[tb_iptu_os].[data_hora_abertura] AS DATE) = @dataAbertura"
            End If

            If Not servico = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[codigo_servico] = @servico"
            End If

            If Not contribuinte = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[contribuinte_requerente] = @contribuinte"
            End If

            If Not cadastro = "" Then
                sqlSelOS = sqlSelOS & " AND [dbo].[tb_iptu_os].[cadastro_iptu] = @cadastro"
            End If

            Dim daOS As System.Data.SqlClient.SqlDataAdapter

            ' ORDER BY is added only when at least one box is checked, since the keyword with no
            ' columns would be invalid SQL.
            If chkStatus.Checked = True Or chkOS.Checked = True Or chkAbertura.Checked = True Or chkConclusao.Checked = True Or chkExclusao.Checked = True Or chkContribuinte.Checked = True Or chkLigacao.Checked = True Or chkOcorrencia.Checked = True Or chkServico.Checked = True Then

                ' ordem is empty for the first key and ", " after it, so the keys are joined with
                ' commas. Their sequence is fixed by this code, not by the order in which boxes
                ' were ticked; for example, OS and Servico checked give ORDER BY [id],
                ' [codigo_servico].
                Dim ordem As String = ""

                sqlSelOS = sqlSelOS & " ORDER BY "

                If chkStatus.Checked = True Then
                    ' status here is the alias of the CASE column, which SQL Server accepts in
                    ' ORDER BY.
                    sqlSelOS = sqlSelOS & "status"
                    ordem = ", "
                End If

                If chkOS.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & "[dbo].[tb_iptu_os].[id]"
                    ordem = ", "
                End If

                If chkAbertura.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & "[dbo].[tb_iptu_os].[data_hora_abertura]"
                    ordem = ", "
                End If

                If chkConclusao.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & " [dbo].[tb_iptu_os].[concluido]"
                    ordem = ", "
                End If

                If chkExclusao.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & " [dbo].[tb_iptu_os].[dtexclusao]"
                    ordem = ", "
                End If

                If chkServico.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & " [dbo].[tb_iptu_os].[codigo_servico]"
                    ordem = ", "
                End If

                If chkOcorrencia.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & " [dbo].[tb_iptu_os].[codigo_ocorrencia]"
                    ordem = ", "
                End If

                If chkContribuinte.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & " [dbo].[tb_iptu_os].[contribuinte_requerente]"
                    ordem = ", "
                End If

                If chkLigacao.Checked = True Then
                    sqlSelOS = sqlSelOS & ordem & " [dbo].[tb_iptu_os].[cadastro_iptu]"
                    ordem = ", "
                End If

            End If

            daOS = New System.Data.SqlClient.SqlDataAdapter(sqlSelOS, conn)

            If Not dataAbertura = "" Then
                ' Same dd/mm/yyyy to yyyy-mm-dd rearrangement as in BuscaOS.
                daOS.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2)
            End If

            If Not servico = "" Then
                daOS.SelectCommand.Parameters.Add("@servico", SqlDbType.Int).Value = Convert.ToInt32(servico)
            End If

            If Not contribuinte = "" Then
                daOS.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Convert.ToInt32(contribuinte)
            End If

            If Not cadastro = "" Then
                daOS.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = Convert.ToInt32(cadastro)
            End If

            daOS.Fill(dt)

            Return dt

        Catch ex As Exception
            ' On failure the message is shown and Nothing is returned, so callers must test for it
            ' before binding.
            MsgBox("Não foi possível trazer os registros. " & ex.Message)
            Return Nothing
        End Try
    End Function
End Class
