' Reads and writes service orders in tb_iptu_os and moves their data straight into and out of the
' controls of FrmIptuOS. Carregar clears the form with Limpar, fills it from one order row and
' calls CarregaCadLigacao for the linked property's address, and the Move methods only look up an
' id to pass to Carregar. Gravar inserts or updates an order and then calls fIdentity on the
' still-open connection to read the new id. Almost every method shares conn, opening it only when
' it is closed and closing it afterwards. Orders and their parcels are marked with dtexclusao
' instead of being removed, while DeletaFinanSeq does remove financial rows.
Imports System.Data.SqlClient

Public Class dbIptuOS
    Protected objGeral As dbGeral
    ''' <summary>
    ''' Gives each dbIptuOS its own dbGeral in objGeral.
    ''' </summary>
    Sub New()
        objGeral = New dbGeral()
    End Sub

    ''' <summary>
    ''' Puts every field of FrmIptuOS back to its default for a new order. Carregar calls this
    ''' first, so any field the loaded row leaves empty does not keep the previous order's value.
    ''' Money fields restart as "0,00" with a comma decimal separator.
    ''' </summary>
    Sub Limpar()
        With FrmIptuOS
            .dtDataAbertura.Value = Now
            ' Selects the first occurrence, which needs AlimentaOcorrencia to have loaded at least
            ' one row.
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
            ' Runs after the blank assignment above, so the charge year ends up as the current
            ' year and only the month stays empty.
            .TxtAnoCobranca.Text = Year(Now)
            .TxtMesCobranca.Text = ""
            .dtPrevisaoConclusao.Value = Today
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
            .txtObservacao.Clear()
            ' Re-enables both group boxes so a new order can be typed in.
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
    ''' Clears only the property-link fields and leaves the requester and the order data alone. It
    ''' differs from LimparCadLigacao only in also emptying txtCadastroLigacao.
    ''' </summary>
    Sub LimparDadosImovel()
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
    ''' Shows order id on the form. Rows(0) throws when no row matches, and that error reaches the
    ''' caller after Limpar has already emptied the form.
    ''' </summary>
    Public Sub Carregar(ByVal id As Integer)
        Try
            Limpar()
            Dim ds As New DataSet()
            Dim da As New SqlDataAdapter("Select * from tb_iptu_os where id = @id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(ds)
            Dim dr As DataRow = ds.Tables(0).Rows(0)
            With FrmIptuOS
                .txtID.Text = dr("id").ToString
                .dtDataAbertura.Value = CDate(dr("data_hora_abertura").ToString)
                ' Val reads text leniently, so a NULL column (DBNull.ToString gives "") becomes 0
                ' instead of raising an error.
                .cmbOcorrencia.SelectedValue = CInt(Val(dr("codigo_ocorrencia").ToString))
                .cmbServico.SelectedValue = CInt(Val(dr("codigo_servico").ToString))
                .txtContribuinteReq.Text = dr("contribuinte_requerente").ToString
                ' The requester combo is set only when the order stores a requester. Otherwise it
                ' keeps the cleared selection.
                If .txtContribuinteReq.Text <> "" Then
                    .cmbContribuinteReq.SelectedValue = CInt(Val(.txtContribuinteReq.Text))
                End If
                .txtCadastroLigacao.Text = dr("cadastro_iptu").ToString
                ' The requester is filled before this call, and CarregaCadLigacao only writes a
                ' requester while the text box is empty, so an order's stored requester is never
                ' replaced by the property's owner.
                If .txtCadastroLigacao.Text <> "" Then
                    .cmbContribuinteLig.SelectedValue = CLng(Val(.txtCadastroLigacao.Text))
                    CarregaCadLigacao(CInt(.txtCadastroLigacao.Text))
                End If
                .txtValorServico.Text = dr("valor_servico").ToString
                .txtQtdParcelas.Text = dr("qtd_parcela").ToString
                .TxtAnoCobranca.Text = dr("ano_inicio_cobranca").ToString
                .TxtMesCobranca.Text = dr("mes_inicio_cobranca").ToString
                ' The stored prioridade is used as a list position, so 0 selects the first entry.
                ' A NULL gives "" and CInt throws, which goes to the caller.
                .cmbPrioridade.SelectedIndex = CInt(dr("prioridade").ToString)
                .dtPrevisaoConclusao.Value = CDate(dr("previsao_conclusao").ToString)
                .txtObservacao.Text = dr("observacoes").ToString
                ' Orders without a parcela value show parcel 1.
                If IsDBNull(dr("parcela")) Then
                    .TxtParcela.Text = 1
                Else
                    .TxtParcela.Text = dr("parcela").ToString
                End If
                ' Runs after the SelectedValue assignment above, so the final cmbOcorrencia
                ' selection comes from sistema: NULL or 2 gives index 0, and any other value gives
                ' index 1.
                If IsDBNull(dr("sistema")) Then
                    .cmbOcorrencia.SelectedIndex = 0
                Else
                    If dr("sistema") = 2 Then
                        .cmbOcorrencia.SelectedIndex = 0
                    Else
                        .cmbOcorrencia.SelectedIndex = 1
                    End If
                End If
                .TxtQuantidade.Text = dr("quantidade").ToString
                .TxtValorTotal.Text = dr("valor_total").ToString
                .TxtHorimetroInicial.Text = dr("horimetro_inicial").ToString
                .TxtHorimetroFinal.Text = dr("horimetro_final").ToString
                .TxtGuiaLancada.Text = dr("guia_lancada").ToString

            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the address fields from the tb_cadastro_iptu row whose cadastro matches for the
    ''' current WkExercicio. The query joins street, city and state, producing "street, number" and
    ''' "city - state". When either part of a concatenation is NULL, the whole column is NULL and
    ''' the IsDBNull checks below leave that text box untouched. Any failure, including no matching
    ''' row, is swallowed, so the form keeps what it had.
    ''' </summary>
    Public Sub CarregaCadLigacao(ByVal cadastro As Integer)
        Try
            Dim ds1 As New DataSet()
            Dim da1 As New SqlDataAdapter("SELECT tb_cadastro_iptu.contribuinte, ( CAST ( tb_logradouro.nome AS VARCHAR (100)) + ', ' + CAST ( tb_cadastro_iptu.numero AS VARCHAR (100))) AS logradouro, tb_cadastro_iptu.bairro, tb_cadastro_iptu.complemento, ( CAST ( tb_cidades.CidNome AS VARCHAR (100)) + ' - ' + CAST ( tb_estados.EstadoSigla AS VARCHAR (100))) AS cidade FROM tb_cadastro_iptu LEFT JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo LEFT JOIN tb_logradouro ON tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo LEFT JOIN tb_cidades ON tb_cadastro_iptu.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_cadastro_iptu.uf = tb_estados.EstadoID AND tb_cidades.EstadoID = tb_estados.EstadoID WHERE tb_cadastro_iptu.cadastro = @cadastro and exercicio=@exercicio", conn)
            da1.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da1.Fill(ds1)
            Dim dr1 As DataRow = ds1.Tables(0).Rows(0)
            With FrmIptuOS
                ' Fills the requester from the property's owner only when none is set yet, as when
                ' a cadastro is typed on a new order.
                If .txtContribuinteReq.Text = "" Then
                    .txtContribuinteReq.Text = dr1("contribuinte")
                    .cmbContribuinteReq.SelectedValue = dr1("contribuinte")
                End If
                If Not IsDBNull(dr1("logradouro")) Then .txtLogradouro.Text = dr1("logradouro").ToString
                If Not IsDBNull(dr1("bairro")) Then .txtBairro.Text = dr1("bairro").ToString
                If Not IsDBNull(dr1("complemento")) Then .txtComplemento.Text = dr1("complemento").ToString
                If Not IsDBNull(dr1("cidade")) Then .txtCidade.Text = dr1("cidade").ToString
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up the price of a service (tributo) for a sistema in the current WkExercicio. The
    ''' result is 0 in three cases: valor is NULL, no row exists (Rows(0) throws into the Catch), or
    ''' any other error occurs. The return type is Object, so callers receive either a boxed Decimal
    ''' or a boxed Integer 0.
    ''' </summary>
    Public Function BuscaValorServico(ByVal sistema As Integer, ByVal tributo As Integer) As Object
        Try
            Dim valor As Decimal = 0
            Dim ds1 As New DataSet()
            Dim da1 As New SqlDataAdapter("SELECT valor from tb_tributos where exercicio=@exercicio and sistema=@sistema and tributo=@tributo", conn)
            da1.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da1.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da1.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da1.Fill(ds1)
            Dim dr1 As DataRow = ds1.Tables(0).Rows(0)
            With FrmIptuOS
                If Not IsDBNull(dr1("valor")) Then valor = dr1("valor").ToString
            End With
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Clears the property's owner and address but keeps the typed cadastro number, as when the
    ''' number is being edited.
    ''' </summary>
    Sub LimparCadLigacao()
        With FrmIptuOS
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
        End With
    End Sub

    ''' <summary>
    ''' Loads the order with the smallest id. The count runs first so that the second ExecuteScalar
    ''' is never run on an empty table. Errors are swallowed and the form stays as it was. No
    ''' dtexclusao filter applies here or in the other Move methods, so marked-deleted orders are
    ''' loaded too.
    ''' </summary>
    Public Sub MovePrimeiro()
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_os"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' Carregar runs while conn is open. Its DataAdapter leaves an already-open
                ' connection open, so the Close below is still the one that ends this use.
                Carregar(CInt(cmd.ExecuteScalar))
                conn.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the order just before the given id. With ids 10, 12 and 20 and id 15, the count is 2
    ''' and the descending query's first row is 12. When nothing lies below, the form is not
    ''' touched.
    ''' </summary>
    Public Sub MoveAnterior(ByVal id As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_os where id < " & id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os where id < " & id & " order by id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(cmd.ExecuteScalar))
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads an order whose id is greater than the given one, but only after the count confirms
    ''' such an order exists.
    ''' </summary>
    Public Sub MoveProximo(ByVal id As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_os where id > " & id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os where id > " & id
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(cmd.ExecuteScalar))
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads the order with the largest id, the first row of the descending query.
    ''' </summary>
    Public Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)

            cmd.CommandText = "Select count(*) from tb_iptu_os"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmd.ExecuteScalar
            conn.Close()
            If qtd > 0 Then
                cmd.CommandText = "Select id from tb_iptu_os Order By id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Carregar(CInt(cmd.ExecuteScalar))
                conn.Close()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Counts the financial entries for a contribuinte, guide number (seqsistema) and parcela under
    ''' sistema 2, cddivida 0 and cdsubdivida 1 that are either paid or already registered as debt.
    ''' A result above 0 means that parcel is settled or in debt. The Double arguments are converted
    ''' to the BigInt parameter types when the command runs.
    ''' </summary>
    Function VerificaPagamento(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)
        Dim qtd As Integer
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_financeiro where contribuinte=@contribuinte and seqsistema = @numero_guia AND sistema = 2 and (not pagamento is null or not data_inscricao_divida is null) and cddivida=0 and cdsubdivida=1 and parcela=@parcela"
        cmd.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        qtd = cmd.ExecuteScalar()
        conn.Close()

        Return qtd
    End Function

    ''' <summary>
    ''' Removes one parcel's financial entry for sistema 2, cddivida 0 and cdsubdivida 1. The
    ''' tb_cadastro_financeiro_seq rows go first because they are found only through a join on the
    ''' matching tb_cadastro_financeiro row. Deleting that row first would leave nothing to match by
    ''' contribuinte.
    ''' </summary>
    Sub DeletaFinanSeq(ByVal contribuinte As Double, ByVal numero_guia As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.Dispose()
        cmd.CommandText = "DELETE tb_cadastro_financeiro_seq FROM tb_cadastro_financeiro_seq as seq INNER JOIN tb_cadastro_financeiro as finan ON(finan.sistema = seq.sistema and finan.seqsistema = seq.seqsistema and finan.ano = seq.ano and finan.mes = seq.mes and finan.parcela = seq.parcela and finan.cddivida = seq.cddivida and finan.cdsubdivida = seq.cdsubdivida)  WHERE finan.contribuinte=@contribuinte and finan.seqsistema = @seqsistema and finan.sistema=2 and finan.cddivida=0 and finan.cdsubdivida=1 and finan.parcela=@parcela"
        cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = numero_guia
        cmd.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
        cmd.Dispose()

        ' The first statement's parameters are still in cmd.Parameters and are sent again, so this
        ' statement uses new names ending in 1 instead of reusing the old ones.
        cmd.CommandText = "DELETE from tb_cadastro_financeiro  WHERE contribuinte=@contribuinte1 and seqsistema = @seqsistema1 AND sistema=2 and cddivida=0 and cdsubdivida=1 and parcela=@parcela1"
        cmd.Parameters.Add("@seqsistema1", SqlDbType.BigInt).Value = numero_guia
        cmd.Parameters.Add("@contribuinte1", SqlDbType.BigInt).Value = contribuinte
        cmd.Parameters.Add("@parcela1", SqlDbType.Int).Value = parcela
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Marks an order as deleted by stamping dtexclusao with the current time and usuario_exclusao
    ''' with WkCodUsuario. The row stays in the table, and the listings hide it by testing
    ''' dtexclusao IS NULL.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_iptu_os set dtexclusao=@data,usuario_exclusao=@usuario WHERE id = " & id
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Stamps dtexclusao on every parcel row of the order (id_os) at once. No user is recorded for
    ''' parcels.
    ''' </summary>
    Sub DeletaRegistroItens(ByVal id As Integer)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "update tb_iptu_os_parcelas set dtexclusao=@data WHERE id_os = " & id
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Gives the next parcel number for a guide (seqsistema), year and month under sistema 2,
    ''' cddivida 0 and cdsubdivida 1, as MAX(parcela) + 1. Existing parcels 1 to 3 give MAX 3 and a
    ''' result of 4. Any failure is caught, closes conn and returns 1, the first parcel number.
    ''' </summary>
    Public Function BuscaParcela(ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim proxParcela As Integer = 0

            cmd.CommandText = "Select max(parcela) from tb_cadastro_financeiro WHERE sistema = 2 and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and cddivida = 0 and cdsubdivida = 1"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            proxParcela = cmd.ExecuteScalar() + 1
            conn.Close()

            Return proxParcela
        Catch ex As Exception
            conn.Close()
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Status "N" inserts a full order, recording WkCodUsuario as the opener. Any other status
    ''' updates only the billing, quantity, hour-meter, guide and notes columns, so service,
    ''' occurrence, cadastro, requester, priority, forecast, sistema and opening time stay as first
    ''' saved. String arguments are converted to the parameter types when the command runs, so
    ''' non-numeric text for an Int column fails there and is rethrown.
    ''' </summary>
    Public Function Gravar(ByVal id As String, ByVal data_hora_abertura As String, ByVal codigo_servico As String, ByVal codigo_ocorrencia As String, ByVal cadastro_ligacao As String, ByVal observacoes As String, ByVal valor_servico As Decimal, ByVal qtd_parcela As String, ByVal prioridade As String, ByVal previsao_conclusao As String, ByVal contribuinte_requerente As Double, ByVal ano_inicio_cobranca As String, ByVal mes_inicio_cobranca As String, ByVal status As String, ByVal vencimento As Date, ByVal parcela As Integer, quantidade As Integer, valor_total As Decimal, horimetro_inicial As String, horimetro_final As String, guia_lancada As String, ByVal sistema As Integer)
        Try
            Dim qtd As Double = 0
            Dim cmd As New SqlCommand("", conn)

            If status = "N" Then
                cmd.CommandText = "INSERT INTO tb_iptu_os (data_hora_abertura, usuario_abertura, codigo_servico, codigo_ocorrencia, cadastro_iptu, observacoes, valor_servico, qtd_parcela, prioridade, previsao_conclusao,contribuinte_requerente,ano_inicio_cobranca,mes_inicio_cobranca,vencimento,parcela,quantidade,valor_total,horimetro_inicial,horimetro_final,guia_lancada,sistema) VALUES (@data_hora_abertura, @usuario_abertura, @codigo_servico, @codigo_ocorrencia, @cadastro_ligacao, @observacoes, @valor_servico, @qtd_parcela, @prioridade, @previsao_conclusao,@contribuinte_requerente,@ano_inicio_cobranca,@mes_inicio_cobranca,@vencimento,@parcela,@quantidade,@valor_total,@horimetro_inicial,@horimetro_final,@guia_lancada,@sistema)"
            Else
                cmd.CommandText = "UPDATE tb_iptu_os set  observacoes = @observacoes,valor_servico=@valor_servico,qtd_parcela=@qtd_parcela,ano_inicio_cobranca=@ano_inicio_cobranca,mes_inicio_cobranca=@mes_inicio_cobranca,vencimento=@vencimento,parcela=@parcela,quantidade=@quantidade,valor_total=@valor_total,horimetro_inicial=@horimetro_inicial,horimetro_final=@horimetro_final,guia_lancada=@guia_lancada where id = @id"
                ' @id is added only for the update, because the insert gets its id from the
                ' identity column.
                cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            End If

            If status = "N" Then
                cmd.Parameters.Add("@data_hora_abertura", SqlDbType.DateTime).Value = data_hora_abertura
                cmd.Parameters.Add("@usuario_abertura", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@codigo_servico", SqlDbType.Int).Value = codigo_servico
                cmd.Parameters.Add("@codigo_ocorrencia", SqlDbType.Int).Value = codigo_ocorrencia
                ' An empty cadastro, start year or start month is stored as NULL, not as 0.
                If cadastro_ligacao <> "" Then
                    cmd.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = cadastro_ligacao
                Else
                    cmd.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = DBNull.Value
                End If
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                cmd.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
                cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
                cmd.Parameters.Add("@prioridade", SqlDbType.VarChar).Value = prioridade
                cmd.Parameters.Add("@previsao_conclusao", SqlDbType.DateTime).Value = previsao_conclusao
                cmd.Parameters.Add("@contribuinte_requerente", SqlDbType.BigInt).Value = contribuinte_requerente
                If ano_inicio_cobranca <> "" Then
                    cmd.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = ano_inicio_cobranca
                Else
                    cmd.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                If mes_inicio_cobranca <> "" Then
                    cmd.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = mes_inicio_cobranca
                Else
                    cmd.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
                cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
                cmd.Parameters.Add("@horimetro_inicial", SqlDbType.VarChar).Value = horimetro_inicial
                cmd.Parameters.Add("@horimetro_final", SqlDbType.VarChar).Value = horimetro_final
                cmd.Parameters.Add("@guia_lancada", SqlDbType.VarChar).Value = guia_lancada
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            Else
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                cmd.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
                cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
                If ano_inicio_cobranca <> "" Then
                    cmd.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = ano_inicio_cobranca
                Else
                    cmd.Parameters.Add("@ano_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                If mes_inicio_cobranca <> "" Then
                    cmd.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = mes_inicio_cobranca
                Else
                    cmd.Parameters.Add("@mes_inicio_cobranca", SqlDbType.Int).Value = DBNull.Value
                End If
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                cmd.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
                cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
                cmd.Parameters.Add("@horimetro_inicial", SqlDbType.VarChar).Value = horimetro_inicial
                cmd.Parameters.Add("@horimetro_final", SqlDbType.VarChar).Value = horimetro_final
                cmd.Parameters.Add("@guia_lancada", SqlDbType.VarChar).Value = guia_lancada
            End If
            If conn.State = ConnectionState.Closed Then conn.Open()
            qtd = cmd.ExecuteNonQuery()
            ' After an insert, fIdentity reads @@IDENTITY on the connection that is still open, so
            ' conn must not be closed between the two calls. When no row was affected, qtd stays
            ' 0.
            If qtd > 0 Then qtd = fIdentity()

            ' After a save with any status other than "A", txtID shows the value in qtd: the new
            ' id, or 0 when nothing was written.
            If Not status = "A" Then FrmIptuOS.txtID.Text = qtd
            conn.Close()

            If status = "N" Then
                MsgBox("Ordem de Serviço gravada com sucesso!", MsgBoxStyle.Information)
            Else
                MsgBox("Ordem de Serviço alterada com sucesso!", MsgBoxStyle.Information)
            End If

            status = ""

            Return ""
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Inserts one receita diversa with a single parcel, stamping the current time and
    ''' WkCodUsuario. It returns the identity read by fIdentity, or 0 if no row was inserted. On any
    ''' exception it returns the string "Erro", so callers receive either an Integer or a String.
    ''' </summary>
    Public Function GravarRecDiver(ByVal data_emissao As Date, ByVal contribuinte As Integer, ByVal valor_total As Decimal, ByVal descricao As String, ByVal data_vencimento As Date)
        Dim cmd As New SqlCommand("", conn)
        Dim ret As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_receitas_diversas(data_emissao,contribuinte,valor_total,descricao,data,usuario,data_exclusao,data_vencimento,quantidade_parcela) values (@data_emissao,@contribuinte,@valor_total,@descricao,@data,@usuario,@data_exclusao,@data_vencimento,@quantidade_parcela)"

            cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
            cmd.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@data_exclusao", SqlDbType.DateTime).Value = Date.Now
            cmd.Parameters.Add("@data_vencimento", SqlDbType.Date).Value = data_vencimento
            cmd.Parameters.Add("@quantidade_parcela", SqlDbType.Int).Value = 1

            If conn.State = ConnectionState.Closed Then conn.Open()
            ret = cmd.ExecuteNonQuery()
            If ret > 0 Then ret = fIdentity()
            conn.Close()
            Return ret
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    Public Function fIdentity() As Integer
        Try
            Dim ds As New DataSet()
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)

            da.Fill(ds)

            Return Int32.Parse(ds.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Binds cmbServico to the services of one sistema for the current WkExercicio, ordered by
    ''' description and valued by tributo code. Carregar selects a service by that code, so the list
    ''' must already hold the order's sistema to find it.
    ''' </summary>
    Sub AlimentaServico(ByVal sistema As Integer)
        Try
            Dim da1 As SqlDataAdapter = New SqlDataAdapter("select tributo, descricao from tb_tributos where sistema = " & sistema & " and exercicio = " & WkExercicio & " order by descricao", conn)
            Dim ds1 As New DataSet
            da1.Fill(ds1)
            With FrmIptuOS
                .cmbServico.DataSource = ds1.Tables(0).DefaultView
                .cmbServico.DisplayMember = "descricao"
                .cmbServico.ValueMember = "tributo"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Binds cmbOcorrencia to all occurrence codes, ordered by description and valued by codigo.
    ''' </summary>
    Sub AlimentaOcorrencia()
        Try
            Dim da1 As SqlDataAdapter = New SqlDataAdapter("select codigo, descricao from tb_anormalidade_iptu order by descricao", conn)
            Dim ds1 As New DataSet
            da1.Fill(ds1)
            With FrmIptuOS
                .cmbOcorrencia.DataSource = ds1.Tables(0).DefaultView
                .cmbOcorrencia.DisplayMember = "descricao"
                .cmbOcorrencia.ValueMember = "codigo"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the DevExpress grid with every order not marked deleted, joined to its service name
    ''' and requester name, and then sets captions and widths by column position. Errors while
    ''' configuring the grid are swallowed.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try

            Dim ds As New DataSet

            ' The column order here fixes the Columns(n) indexes set below, so adding or moving a
            ' field shifts every caption. The tb_tributos conditions sit in the LEFT JOIN, so an
            ' order whose service has no row for its sistema and opening year is still listed.
            Dim sqlquery As String = "SELECT dbo.tb_iptu_os.id, " _
                   & "dbo.tb_iptu_os.data_hora_abertura, " _
                   & "dbo.tb_iptu_os.codigo_servico, " _
                   & "dbo.tb_tributos.descricao AS servico, " _
                   & "dbo.tb_iptu_os.contribuinte_requerente, " _
                   & "dbo.tb_contribuinte.nome, " _
                   & "dbo.tb_iptu_os.cadastro_iptu, " _
                   & "dbo.tb_iptu_os.valor_servico, " _
                   & "dbo.tb_iptu_os.qtd_parcela, " _
                   & "dbo.tb_iptu_os.ano_inicio_cobranca, " _
                   & "dbo.tb_iptu_os.mes_inicio_cobranca, " _
                   & "dbo.tb_iptu_os.prioridade, " _
                   & "dbo.tb_iptu_os.previsao_conclusao, " _
                   & "dbo.tb_iptu_os.data_liberacao, " _
                   & "dbo.tb_iptu_os.concluido, " _
                   & "dbo.tb_iptu_os.conclusao, " _
                   & "dbo.tb_iptu_os.observacoes " _
                   & "FROM dbo.tb_iptu_os " _
                   & "LEFT JOIN dbo.tb_tributos ON dbo.tb_iptu_os.codigo_servico = dbo.tb_tributos.tributo AND tb_tributos.sistema = tb_iptu_os.sistema AND tb_tributos.exercicio = YEAR ( tb_iptu_os.data_hora_abertura ) " _
                   & "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_iptu_os.contribuinte_requerente = dbo.tb_contribuinte.codigo WHERE" _
                   & " dbo.tb_iptu_os.dtexclusao is null"

            Dim cmd As New SqlCommand(sqlquery, conn)

            Try

                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(cmd)
                ' Turns off constraint checking so that filling the DataSet cannot fail on key or
                ' uniqueness checks.
                ds.EnforceConstraints = False
                da.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' A query error is only shown to the user. Execution continues, and with no table
                ' in ds the following line throws into the outer empty Catch.
                MsgBox(ex.Message)
            Finally

                conn.Close()
                cmd.Dispose()

            End Try

            grid.DataSource = ds
            ' Binds to the first table by its name, so the grid shows the query result inside the
            ' DataSet.
            grid.DataMember = ds.Tables(0).ToString

            grid1.ClearColumnsFilter()

            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            ' With automatic width off, the pixel widths below are kept and extra columns scroll
            ' horizontally. Only positions 0 to 9 get captions and widths here, and later columns
            ' keep the grid's defaults.
            grid1.OptionsView.ColumnAutoWidth = False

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
    ''' Binds cmbContribuinteLig to every property cadastro of the current WkExercicio, showing the
    ''' owner's name and valued by cadastro. Because of the LEFT JOIN, a cadastro without an owner
    ''' still appears, with an empty name.
    ''' </summary>
    Sub AlimentaContribuinteLig()
        Try
            Dim da1 As SqlDataAdapter = New SqlDataAdapter("SELECT tb_cadastro_iptu.cadastro, tb_contribuinte.nome FROM tb_cadastro_iptu LEFT JOIN tb_contribuinte ON tb_cadastro_iptu.contribuinte = tb_contribuinte.codigo where tb_cadastro_iptu.exercicio = " & WkExercicio & " ORDER BY tb_contribuinte.nome", conn)
            Dim ds1 As New DataSet
            da1.Fill(ds1)
            With FrmIptuOS
                .cmbContribuinteLig.DataSource = ds1.Tables(0).DefaultView
                .cmbContribuinteLig.DisplayMember = "nome"
                .cmbContribuinteLig.ValueMember = "cadastro"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Binds cmbContribuinteReq to contribuintes not marked deleted, ordered by name and valued by
    ''' codigo.
    ''' </summary>
    Sub AlimentaContribuinteReq()
        Try
            Dim da1 As SqlDataAdapter = New SqlDataAdapter("select codigo, nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds1 As New DataSet
            da1.Fill(ds1)
            With FrmIptuOS
                .cmbContribuinteReq.DataSource = ds1.Tables(0).DefaultView
                .cmbContribuinteReq.DisplayMember = "nome"
                .cmbContribuinteReq.ValueMember = "codigo"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no contribuinte has the code and "" otherwise. No dt_exclusao test is
    ''' made here, so a marked-deleted contribuinte counts as existing even though
    ''' AlimentaContribuinteReq leaves it out of the list.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer) As Object
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar
        conn.Close()
        If qtd = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns "Erro" when the cadastro does not exist for the current WkExercicio and ""
    ''' otherwise. A cadastro from another year counts as missing.
    ''' </summary>
    Function BuscaContribuinteLig(ByVal codigo As Integer) As Object
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_iptu where CADASTRO = " & codigo & " and exercicio = " & WkExercicio
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim qtd As Integer = cmd.ExecuteScalar
        conn.Close()
        If qtd = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Function BuscaOS(ByVal dataAbertura As String, ByVal numeroOS As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String) As Object
        Try

            Dim dados As New DataTable
            ' Every row starts with Seleção set to true. Only orders that are neither deleted nor
            ' concluded are returned. As in the report, an order whose service has no tb_tributos
            ' row for its sistema and opening year is still listed, with an empty service name.
            Dim consulta As String = "SELECT CONVERT (BIT,'1') AS Seleção, [dbo].[tb_iptu_os].[id], [dbo].[tb_iptu_os].[data_hora_abertura], [dbo].[tb_iptu_os].[codigo_servico], [dbo].[tb_tributos].[descricao] AS servico, [dbo].[tb_iptu_os].[contribuinte_requerente], [dbo].[tb_contribuinte].[nome], [dbo].[tb_iptu_os].[cadastro_iptu], [dbo].[tb_iptu_os].[valor_servico], [dbo].[tb_iptu_os].[qtd_parcela], [dbo].[tb_iptu_os].[ano_inicio_cobranca], [dbo].[tb_iptu_os].[mes_inicio_cobranca], [dbo].[tb_iptu_os].[prioridade], [dbo].[tb_iptu_os].[previsao_conclusao], [dbo].[tb_iptu_os].[data_liberacao], [dbo].[tb_iptu_os].[concluido], [dbo].[tb_iptu_os].[conclusao], [dbo].[tb_iptu_os].[observacoes],[dbo].[tb_iptu_os].[guia_lancada] FROM [dbo].[tb_iptu_os] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_iptu_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = tb_iptu_os.sistema AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_iptu_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_iptu_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE [dbo].[tb_iptu_os].[dtexclusao] IS NULL AND [dbo].[tb_iptu_os].[concluido] IS NULL"

            ' Each filter clause is added only for a non-empty argument, and the matching
            ' parameter is added below under the same test. The two blocks must change together,
            ' or SQL Server rejects an undeclared or unused variable.
            If (dataAbertura <> "") Then
                consulta += " AND CAST([dbo].[tb_iptu_os].[data_hora_abertura] AS DATE) = @dataAbertura"
            End If
            If (numeroOS <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[id] = @numeroOS"
            End If
            If (servico <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[codigo_servico] = @servico"
            End If
            If (contribuinte <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[contribuinte_requerente] = @contribuinte"
            End If
            If (cadastro <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[cadastro_iptu] = @cadastro"
            End If

            Dim dataAdaptador As New SqlDataAdapter(consulta, conn)
            If (dataAbertura <> "") Then
                ' dataAbertura is expected as "dd/mm/yyyy", and Mid rearranges it to "yyyy-mm-dd"
                ' for the comparison with the DATE cast. Text in any other layout produces a wrong
                ' date or a conversion error.
                dataAdaptador.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) + "-" + Mid(dataAbertura, 4, 2) + "-" + Mid(dataAbertura, 1, 2)
            End If
            If (numeroOS <> "") Then
                ' Convert.ToInt32 throws on non-numeric text. The Catch then shows a message and
                ' the function returns Nothing instead of a table.
                dataAdaptador.SelectCommand.Parameters.Add("@numeroOS", SqlDbType.Int).Value = Convert.ToInt32(numeroOS)
            End If
            If (servico <> "") Then
                dataAdaptador.SelectCommand.Parameters.Add("@servico", SqlDbType.Int).Value = Convert.ToInt32(servico)
            End If
            If (contribuinte <> "") Then
                dataAdaptador.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Convert.ToInt32(contribuinte)
            End If
            If (cadastro <> "") Then
                dataAdaptador.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = Convert.ToInt32(cadastro)
            End If

            dataAdaptador.Fill(dados)
            Return dados
        Catch ex As Exception
            MsgBox("Não foi possível encontrar a OS. " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Marks an order as concluded with the given date, note and WkCodUsuario. The affected-row
    ''' count is not checked, so an id with no row still returns True. On an exception it shows a
    ''' message and returns that message box's result instead of a Boolean.
    ''' </summary>
    Function EncerrarOS(ByVal idOS As Integer, ByVal dataConclusao As Date, ByVal observacao As String) As Object
        Try
            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "UPDATE [dbo].[tb_iptu_os] SET [dbo].[tb_iptu_os].[concluido] = @dataConclusao, [dbo].[tb_iptu_os].[conclusao] = @observacao, [dbo].[tb_iptu_os].[usuario_conclusao] = @usuarioConclusao WHERE [dbo].[tb_iptu_os].[id] = @idOS"
            cmd.Parameters.Add("@idOS", SqlDbType.Int).Value = idOS
            cmd.Parameters.Add("@dataConclusao", SqlDbType.DateTime).Value = dataConclusao
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            cmd.Parameters.Add("@usuarioConclusao", SqlDbType.Int).Value = WkCodUsuario
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()
            Return True
        Catch ex As Exception
            Return MsgBox("Não foi possível encerrar a OS nº " & idOS & ". " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the report query from the filters and from the checkboxes that pick sort columns.
    ''' Status "ABERTOS" keeps orders neither concluded nor deleted, "CONCLUÍDOS" keeps concluded
    ''' ones, "EXCLUÍDOS" keeps deleted ones, and any other text applies no status filter. A
    ''' concluded order that is also deleted appears under both "CONCLUÍDOS" and "EXCLUÍDOS". The
    ''' service and requester columns are "code - name" and become NULL when the name is missing,
    ''' and inicioCobranca is "year/month" without zero padding.
    ''' </summary>
    Function BuscaOSRelatorio(ByVal status As String, ByVal dataAbertura As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String, ByVal chkAbertura As CheckBox, ByVal chkConclusao As CheckBox, ByVal chkExclusao As CheckBox, ByVal chkContribuinte As CheckBox, ByVal chkLigacao As CheckBox, ByVal chkOcorrencia As CheckBox, ByVal chkServico As CheckBox, ByVal chkStatus As CheckBox, ByVal chkOS As CheckBox) As Object
        Try
            Dim dados As New DataTable
            ' A concluded order shows as 'Concluído' even if it also has dtexclusao, because the
            ' CASE tests concluido first. The tb_tributos conditions sit in the LEFT JOIN, so an
            ' order whose service has no row for its sistema and opening year is still listed.
            Dim consulta As String = "SELECT CASE WHEN [dbo].[tb_iptu_os].[concluido] IS NOT NULL THEN 'Concluído' WHEN [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL THEN 'Excluído' ELSE 'Aberto' END AS status, [dbo].[tb_iptu_os].[id], [dbo].[tb_iptu_os].[data_hora_abertura], CAST ( [dbo].[tb_iptu_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, CAST ( [dbo].[tb_iptu_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, [dbo].[tb_iptu_os].[cadastro_iptu], [dbo].[tb_iptu_os].[valor_total], [dbo].[tb_iptu_os].[qtd_parcela], CAST ( [dbo].[tb_iptu_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_iptu_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, [dbo].[tb_iptu_os].[prioridade], [dbo].[tb_iptu_os].[previsao_conclusao], [dbo].[tb_iptu_os].[concluido], [dbo].[tb_iptu_os].[dtexclusao],[dbo].[tb_iptu_os].[guia_lancada] FROM [dbo].[tb_iptu_os] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_iptu_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = tb_iptu_os.sistema AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_iptu_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_iptu_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE 1 = 1"

            ' WHERE 1 = 1 in the base query lets every filter here start with AND, whichever ones
            ' are present.
            If (status = "ABERTOS") Then
                consulta += " AND [dbo].[tb_iptu_os].[dtexclusao] IS NULL AND [dbo].[tb_iptu_os].[concluido] IS NULL"
            ElseIf (status = "CONCLUÍDOS") Then
                consulta += " AND [dbo].[tb_iptu_os].[concluido] IS NOT NULL"
            ElseIf (status = "EXCLUÍDOS") Then
                consulta += " AND [dbo].[tb_iptu_os].[dtexclusao] IS NOT NULL"
            End If

            If (dataAbertura <> "") Then
                consulta += " AND CAST([dbo].[tb_iptu_os].[data_hora_abertura] AS DATE) = @dataAbertura"
            End If
            If (servico <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[codigo_servico] = @servico"
            End If
            If (contribuinte <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[contribuinte_requerente] = @contribuinte"
            End If
            If (cadastro <> "") Then
                consulta += " AND [dbo].[tb_iptu_os].[cadastro_iptu] = @cadastro"
            End If

            ' ORDER BY is added only when at least one box is ticked. Columns always follow this
            ' fixed sequence, not the order in which boxes were ticked. For example, ticking
            ' chkServico and chkOS gives "ORDER BY [id], [codigo_servico]".
            If (chkStatus.Checked = True Or chkOS.Checked = True Or chkAbertura.Checked = True Or chkConclusao.Checked = True Or chkExclusao.Checked = True Or chkContribuinte.Checked = True Or chkLigacao.Checked = True Or chkOcorrencia.Checked = True Or chkServico.Checked = True) Then
                Dim virgula As String = ""
                consulta += " ORDER BY "
                If (chkStatus.Checked = True) Then
                    ' Refers to the CASE alias, so sorting is by the text 'Aberto', 'Concluído',
                    ' 'Excluído', not by any date.
                    consulta += "status"
                    ' virgula starts empty so the first chosen column gets no leading comma, and
                    ' every later one is preceded by ", ".
                    virgula = ", "
                End If
                If (chkOS.Checked = True) Then
                    consulta += virgula + "[dbo].[tb_iptu_os].[id]"
                    virgula = ", "
                End If
                If (chkAbertura.Checked = True) Then
                    consulta += virgula + "[dbo].[tb_iptu_os].[data_hora_abertura]"
                    virgula = ", "
                End If
                If (chkConclusao.Checked = True) Then
                    consulta += virgula + " [dbo].[tb_iptu_os].[concluido]"
                    virgula = ", "
                End If
                If (chkExclusao.Checked = True) Then
                    consulta += virgula + " [dbo].[tb_iptu_os].[dtexclusao]"
                    virgula = ", "
                End If
                If (chkServico.Checked = True) Then
                    consulta += virgula + " [dbo].[tb_iptu_os].[codigo_servico]"
                    virgula = ", "
                End If
                If (chkOcorrencia.Checked = True) Then
                    consulta += virgula + " [dbo].[tb_iptu_os].[codigo_ocorrencia]"
                    virgula = ", "
                End If
                If (chkContribuinte.Checked = True) Then
                    consulta += virgula + " [dbo].[tb_iptu_os].[contribuinte_requerente]"
                    virgula = ", "
                End If
                If (chkLigacao.Checked = True) Then
                    consulta += virgula + " [dbo].[tb_iptu_os].[cadastro_iptu]"
                    virgula = ", "
                End If
            End If

            Dim dataAdaptador As New SqlDataAdapter(consulta, conn)
            If (dataAbertura <> "") Then
                ' The same "dd/mm/yyyy" to "yyyy-mm-dd" rearrangement as in BuscaOS. Each
                ' parameter here pairs with a clause added above under the same condition.
                dataAdaptador.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) + "-" + Mid(dataAbertura, 4, 2) + "-" + Mid(dataAbertura, 1, 2)
            End If
            If (servico <> "") Then
                dataAdaptador.SelectCommand.Parameters.Add("@servico", SqlDbType.Int).Value = Convert.ToInt32(servico)
            End If
            If (contribuinte <> "") Then
                dataAdaptador.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Convert.ToInt32(contribuinte)
            End If
            If (cadastro <> "") Then
                dataAdaptador.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = Convert.ToInt32(cadastro)
            End If

            dataAdaptador.Fill(dados)
            ' Returns the filled DataTable. On any error the user sees a message and Nothing is
            ' returned.
            Return dados
        Catch ex As Exception
            MsgBox("Não foi possível trazer os registros. " & ex.Message)
            Return Nothing
        End Try
    End Function

End Class
