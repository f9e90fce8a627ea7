Imports System.Data.SqlClient
Imports System.Data.SqlTypes
''' <summary>
''' Every method here reads or writes controls on the shared FrmAguaOS form directly, so the form
''' must exist before any of them runs. Database work goes through conn or CadSis.conn, and each
''' command opens the connection only when it is closed. The commands close it again straight
''' afterwards, so no connection state is carried between calls.
''' </summary>
Public Class dbAguaOS

    ''' <summary>
    ''' Used only by GravarItens, which asks it to split a fee into instalment values; every
    ''' dbAguaOS instance creates its own.
    ''' </summary>
    Protected objGeral As New dbGeral

    ' LIMPAR OS CAMPOS NA TELA
    Sub Limpar()
        ' Brings the form back to its blank new-order state. Carregar calls this first so that
        ' values from a previously shown order do not linger in fields whose columns come back
        ' empty.
        With FrmAguaOS
            .dtDataAbertura.Value = Now
            .cmbOcorrencia.SelectedIndex = -1
            .cmbServico.SelectedIndex = -1
            ' The text uses a comma as the decimal separator, matching how the fee is typed and
            ' shown on this form.
            .txtValorServico.Text = "0,00"
            .txtQtdParcelas.Text = ""
            .TxtAnoCobranca.Text = ""
            .TxtMesCobranca.Text = ""
            .cmbPrioridade.SelectedIndex = -1
            .txtContribuinteReq.Text = ""
            ' Both requester and connection combos are data-bound, so setting SelectedValue to -1
            ' leaves them with no item chosen rather than picking a row.
            .cmbContribuinteReq.SelectedValue = -1
            .txtCadastroLigacao.Clear()
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtID.Clear()
            ' This overrides the blank set a few lines earlier, so a cleared form always ends with
            ' the current year in the billing-year box and an empty billing month.
            .TxtAnoCobranca.Text = Year(Now)
            .TxtMesCobranca.Text = ""
            .dtPrevisaoConclusao.Value = Today
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
            .txtObservacao.Clear()

            ' Re-enables both group boxes in case the caller disabled them while showing an
            ' existing order.
            .GrOS.Enabled = True
            .GrLig.Enabled = True
        End With
    End Sub

    ' CARREGAR ORDEM DE SERVIÇO
    Sub Carregar(ByVal id As Integer)
        ' Clears the form, fetches one order row by id and copies its columns into the form's
        ' controls. If the order has a connection registration, it also pulls the address data for
        ' it. Any failure, including a missing id, is rethrown to the caller.
        Try
            Limpar()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_agua_os where id = @id", conn)

            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id

            da.Fill(ds)

            ' Rows(0) throws when no order has this id; that exception reaches the Catch below and
            ' is rethrown, so callers must handle a bad id.
            Dim linha As DataRow = ds.Tables(0).Rows(0)
            With FrmAguaOS
                ' DADOS DA ORDEM DE SERVIÇO
                .txtID.Text = linha("id").ToString
                ' The column value is turned into text and then converted back to a date by the
                ' picker property; a NULL column gives an empty string and fails the conversion.
                .dtDataAbertura.Value = linha("data_hora_abertura").ToString
                .cmbOcorrencia.SelectedValue = linha("codigo_ocorrencia").ToString
                .cmbServico.SelectedValue = linha("codigo_servico").ToString
                .txtContribuinteReq.Text = linha("contribuinte_requerente").ToString
                ' The requester combo is only moved when a requester code exists, so an empty
                ' column leaves the -1 set by Limpar in place.
                If .txtContribuinteReq.Text <> "" Then .cmbContribuinteReq.SelectedValue = .txtContribuinteReq.Text
                .txtCadastroLigacao.Text = linha("cadastro_ligacao").ToString
                If .txtCadastroLigacao.Text <> "" Then
                    .cmbContribuinteLig.SelectedValue = .txtCadastroLigacao.Text
                    ' The requester text box is already filled at this point, so CarregaCadLigacao
                    ' keeps the stored requester and only adds the address fields.
                    CarregaCadLigacao(.txtCadastroLigacao.Text)
                End If
                .txtValorServico.Text = linha("valor_servico").ToString
                .txtQtdParcelas.Text = linha("qtd_parcela").ToString
                .TxtAnoCobranca.Text = linha("ano_inicio_cobranca").ToString
                .TxtMesCobranca.Text = linha("mes_inicio_cobranca").ToString
                ' The stored priority is used as the combo's item index, so the column must hold a
                ' number within the combo's item range.
                .cmbPrioridade.SelectedIndex = linha("prioridade").ToString
                .dtPrevisaoConclusao.Value = linha("previsao_conclusao").ToString

                ' OBSERVAÇÕES
                .txtObservacao.Text = linha("observacoes").ToString

            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Sub CarregaCadLigacao(ByVal cadastro As Integer)
        ' Looks up one water-connection registration and fills the address boxes. It also fills
        ' the requester when none is set yet. Errors are swallowed, so an unknown registration
        ' simply leaves the form unchanged.
        Try
            Dim ds As New DataSet
            ' Street and number are joined as "street, number" and city and state as "city -
            ' state". If either joined column is NULL, the whole expression comes back NULL, which
            ' the IsDBNull checks below then skip.
            Dim da As New SqlDataAdapter("SELECT tb_cadlig_agua.contribuinte, " &
                                         "( CAST ( tb_logradouro.nome AS VARCHAR (100)) + ', ' + CAST ( tb_cadlig_agua.numero AS VARCHAR (100))) AS logradouro, " &
                                         "tb_cadlig_agua.bairro, tb_cadlig_agua.complemento, " &
                                         "( CAST ( tb_cidades.CidNome AS VARCHAR (100)) + ' - ' + CAST ( tb_estados.EstadoSigla AS VARCHAR (100))) AS cidade " &
                                         "FROM tb_cadlig_agua " &
                                         "LEFT JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo " &
                                         "LEFT JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo " &
                                         "LEFT JOIN tb_cidades ON tb_cadlig_agua.cidade = tb_cidades.CidadeID " &
                                         "LEFT JOIN tb_estados ON tb_cadlig_agua.uf = tb_estados.EstadoID AND tb_cidades.EstadoID = tb_estados.EstadoID " &
                                         "WHERE tb_cadlig_agua.cadastro = @cadastro", conn)

            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro

            da.Fill(ds)

            Dim linha As DataRow = ds.Tables(0).Rows(0)
            With FrmAguaOS
                ' Only an empty requester is filled from the registration's owner. This lets
                ' Carregar keep the requester stored on the order, while a new order gets the
                ' owner as its default.
                If .txtContribuinteReq.Text = "" Then
                    .txtContribuinteReq.Text = linha("contribuinte")
                    .cmbContribuinteReq.SelectedValue = linha("contribuinte")
                End If

                ' Each field is written only when the joined value is present, so a missing part
                ' leaves whatever the box already held.
                If Not IsDBNull(linha("logradouro")) Then .txtLogradouro.Text = linha("logradouro").ToString
                If Not IsDBNull(linha("bairro")) Then .txtBairro.Text = linha("bairro").ToString
                If Not IsDBNull(linha("complemento")) Then .txtComplemento.Text = linha("complemento").ToString
                If Not IsDBNull(linha("cidade")) Then .txtCidade.Text = linha("cidade").ToString

            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the connection-related fields. Requester, service and fee values are left as
    ''' they are.
    ''' </summary>
    Sub LimparCadLigacao()
        With FrmAguaOS
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
        End With
    End Sub

    ' MOVER PRIMEIRO
    Sub MovePrimeiro()
        ' Counts orders first so that an empty table loads nothing. Otherwise it loads the lowest
        ' id, because ExecuteScalar returns the first column of the first row of the ordered
        ' result. Rows with dtexclusao set are included, since no filter on it is applied.
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

            cmd.CommandText = "Select count(*) from tb_agua_os"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim nRegs As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If nRegs > 0 Then
                cmd.CommandText = "Select id from tb_agua_os order by id"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                ' Carregar runs while this connection is still open; its data adapter uses the
                ' form-level conn and opens or closes it on its own.
                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ' MOVER PARA ANTERIOR
    Sub MoveAnterior(ByVal id As Integer)
        ' The count of ids below the given one decides whether a previous order exists. When none
        ' does, the form is left untouched instead of being cleared.
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

            cmd.CommandText = "Select count(*) from tb_agua_os where id < @id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim nRegs As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If nRegs > 0 Then
                ' Descending order makes the first row the nearest smaller id. For example, from
                ' id 10 with ids 4, 7 and 9 below it, ExecuteScalar returns 9.
                cmd.CommandText = "Select id from tb_agua_os where id < @id order by id desc"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ' MOVER PARA PROXIMO
    Sub MoveProximo(ByVal id As Integer)
        ' The count of ids above the given one decides whether a next order exists. When none
        ' does, the form stays as it is.
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

            cmd.CommandText = "Select count(*) from tb_agua_os where id > @id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim nRegs As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If nRegs > 0 Then
                cmd.CommandText = "Select id from tb_agua_os where id > @id order by id"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    'MOVER PARA ULTIMO
    Sub MoveUltimo()
        ' Same check as MovePrimeiro, but it loads the highest id by sorting in descending order.
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

            cmd.CommandText = "Select count(*) from tb_agua_os"
            cmd.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            Dim nRegs As Integer = cmd.ExecuteScalar
            CadSis.conn.Close()
            If nRegs > 0 Then
                cmd.CommandText = "Select id from tb_agua_os Order By id desc"
                cmd.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                Carregar(cmd.ExecuteScalar)
                CadSis.conn.Close()
            End If
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ' EXCLUSÃO LÓGICA
    Sub DeletaRegistro(ByVal id As Integer)
        ' Logical delete: the row stays in tb_agua_os and only gets a deletion timestamp and the
        ' current user's code. The grid, BuscaOS and the open/excluded report filters all rely on
        ' dtexclusao being set.
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "update tb_agua_os set dtexclusao=@data,usuario_exclusao=@usuario WHERE id = @id"
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        ' No Try block here, so a database error reaches the caller with the connection possibly
        ' still open.
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ' EXCLUSÃO LÓGICA ITENS PARCELAS
    Sub DeletaRegistroItens(ByVal id As Integer)
        ' Stamps every instalment of the given order with a deletion time in one statement. Unlike
        ' the order itself, no user is recorded.
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "update tb_agua_os_parcelas set dtexclusao=@data WHERE id_os = @id"
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        cmd.ExecuteNonQuery()
        CadSis.conn.Close()
    End Sub

    ' GRAVAR
    Sub Gravar(ByVal id As String, ByVal data_hora_abertura As String, ByVal codigo_servico As String, ByVal codigo_ocorrencia As String,
               ByVal cadastro_ligacao As String, ByVal observacoes As String, ByVal valor_servico As Decimal, ByVal qtd_parcela As String,
               ByVal prioridade As String, ByVal previsao_conclusao As String, ByVal contribuinte_requerente As Double, ByVal ano_inicio_cobranca As String, ByVal mes_inicio_cobranca As String, ByVal status As String)
        ' With status "N", it inserts a full order and reads the new id back. Any other status
        ' updates only the observations of an existing order. Instalments are generated afterwards
        ' when the fee is positive and the status is not "A". Errors are rethrown to the caller.
        Try
            If valor_servico > 0 And status <> "A" And (ano_inicio_cobranca = "" Or mes_inicio_cobranca = "" Or qtd_parcela = "") Then
                Throw New Exception("Informe o ano e o mês de início da cobrança e a quantidade de parcelas.")
            End If

            Dim maxId As Double = 0
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

            ' The update path deliberately writes only observacoes, so fee, service and instalment
            ' fields of an existing order cannot change through this method.
            If status = "N" Then
                cmd.CommandText = "INSERT INTO tb_agua_os (data_hora_abertura, usuario_abertura, codigo_servico, codigo_ocorrencia, cadastro_ligacao, observacoes, valor_servico, qtd_parcela, prioridade, previsao_conclusao,contribuinte_requerente,ano_inicio_cobranca,mes_inicio_cobranca) VALUES (@data_hora_abertura, @usuario_abertura, @codigo_servico, @codigo_ocorrencia, @cadastro_ligacao, @observacoes, @valor_servico, @qtd_parcela, @prioridade, @previsao_conclusao,@contribuinte_requerente,@ano_inicio_cobranca,@mes_inicio_cobranca)"
            Else
                cmd.CommandText = "UPDATE tb_agua_os set  observacoes = @observacoes where id = @id"

                cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            End If


            If status = "N" Then
                ' The string and Double arguments are converted by the parameter when the command
                ' runs. Non-numeric codes or a bad date text therefore fail at ExecuteNonQuery,
                ' not here.
                cmd.Parameters.Add("@data_hora_abertura", SqlDbType.DateTime).Value = data_hora_abertura
                cmd.Parameters.Add("@usuario_abertura", SqlDbType.Int).Value = CadSis.WkCodUsuario
                cmd.Parameters.Add("@codigo_servico", SqlDbType.Int).Value = codigo_servico
                cmd.Parameters.Add("@codigo_ocorrencia", SqlDbType.Int).Value = codigo_ocorrencia
                cmd.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = cadastro_ligacao
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                cmd.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
                cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
                cmd.Parameters.Add("@prioridade", SqlDbType.VarChar).Value = prioridade
                cmd.Parameters.Add("@previsao_conclusao", SqlDbType.DateTime).Value = previsao_conclusao
                cmd.Parameters.Add("@contribuinte_requerente", SqlDbType.BigInt).Value = contribuinte_requerente
                ' Empty billing year or month is saved as NULL on the order. Blank text would not
                ' convert to Int, which is why DBNull is used instead.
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
            Else
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes

            End If

            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            ' ExecuteNonQuery returns the number of rows affected, so maxId is 1 after a
            ' successful insert and 0 when nothing was written.
            maxId = cmd.ExecuteNonQuery
            If maxId > 0 Then
                ' @@IDENTITY is scoped to the session, so the lookup must run while this same
                ' connection is still open. It therefore comes before the Close below.
                maxId = fIdentity()
            End If

            If status <> "A" Then
                ' After an insert, the new id is shown on the form so that later edits or deletes
                ' target the saved order.
                FrmAguaOS.txtID.Text = maxId
            End If

            CadSis.conn.Close()

            ' Instalments are written after the connection is closed. GravarItens needs a numeric
            ' year and month here, because blank text cannot be passed to its Integer parameters.
            If valor_servico > 0 And status <> "A" Then
                If GravarItens(maxId, ano_inicio_cobranca, mes_inicio_cobranca, valor_servico, qtd_parcela, codigo_servico, cadastro_ligacao) = "Erro" Then Throw New Exception("As parcelas da Ordem de Serviço não foram gravadas.")
            End If

            If status = "N" Then
                MsgBox("Ordem de Serviço gravada com sucesso!", MsgBoxStyle.Information)
            Else
                MsgBox("Ordem de Serviço alterada com sucesso!", MsgBoxStyle.Information)
            End If
            status = ""

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' GRAVAR PARCELAS
    Function GravarItens(ByVal id_os As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal valor As Decimal, ByVal parcela As Integer, ByVal codigo_servico As Integer, ByVal cadastro_ligacao As Double)
        ' Writes one tb_agua_os_parcelas row per instalment, starting at the given month and year
        ' and moving one month forward each time. It returns "" on success, or shows the error and
        ' returns "Erro". Rows already inserted before a failure are kept.
        Try
            Dim valores As New ArrayList
            Dim vlrPrimeiraParcela, demaisParcelas As Decimal
            vlrPrimeiraParcela = 0
            demaisParcelas = 0

            '//// PARCELAMENTO
            If parcela > 1 Then
                ' Index 0 of the returned list is used for the final instalment and index 1 for
                ' all the others, as the loop below shows.
                valores = objGeral.ValorParcelas(valor, parcela, 0)
                vlrPrimeiraParcela = valores.Item(0)
                demaisParcelas = valores.Item(1)
            Else
                ' With a single instalment, both values are the full fee, so the one row carries
                ' the whole amount.
                vlrPrimeiraParcela = valor
                demaisParcelas = valor
            End If

            For i As Integer = 1 To parcela
                ' Only the last instalment takes vlrPrimeiraParcela. For 4 instalments, rows 1 to
                ' 3 get demaisParcelas and row 4 gets vlrPrimeiraParcela. The valor argument is
                ' reused to hold each row's amount.
                If i = parcela Then
                    valor = vlrPrimeiraParcela
                Else
                    valor = demaisParcelas
                End If

                Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
                cmd.CommandText = "INSERT INTO tb_agua_os_parcelas(id_os,codigo_servico,ano_vencimento,mes_vencimento,parcela,valor,cadastro_ligacao) values(@id_os,@codigo_servico,@ano_vencimento,@mes_vencimento,@parcela,@valor,@cadastro_ligacao)"

                cmd.Parameters.Add("@id_os", SqlDbType.BigInt).Value = id_os
                cmd.Parameters.Add("@codigo_servico", SqlDbType.Int).Value = codigo_servico
                cmd.Parameters.Add("@ano_vencimento", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes_vencimento", SqlDbType.Int).Value = mes
                ' The instalment number is the loop counter, so numbering always runs 1 to
                ' parcela. A parcela of 0 or less writes no rows.
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = i
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = cadastro_ligacao

                If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
                cmd.ExecuteNonQuery()
                cmd = Nothing
                CadSis.conn.Close()

                ' Month rollover: starting at month 11 of year Y with 3 instalments gives 11/Y,
                ' 12/Y and 1/Y+1.
                If mes = 12 Then
                    mes = 1
                    ano = ano + 1
                Else
                    mes = mes + 1
                End If
            Next
            Return ""
        Catch ex As Exception
            CadSis.conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the last identity value produced in the current session. Gravar relies on it being
    ''' called before the connection closes. It returns -99 when the query or the integer parse
    ''' fails, for example when no identity was generated.
    ''' </summary>
    Function fIdentity() As Integer
        Try
            Dim ds5 As New DataSet
            Dim da5 As New SqlClient.SqlDataAdapter("Select @@IDENTITY", CadSis.conn)

            da5.Fill(ds5)

            Return Integer.Parse(ds5.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Fills the service combo with items from tb_tributos that have sistema 1 for the working
    ''' exercise year WkExercicio. The tributo code is the value and the description is shown.
    ''' Errors are rethrown.
    ''' </summary>
    Sub AlimentaServico()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select tributo, descricao from tb_tributos where sistema = 1 and exercicio = @exercicio order by descricao", conn)
            da.SelectCommand.Parameters.AddWithValue("@exercicio", WkExercicio)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmAguaOS
                .cmbServico.DataSource = ds.Tables(0).DefaultView
                .cmbServico.DisplayMember = "descricao"
                .cmbServico.ValueMember = "tributo"
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the occurrence combo from tb_anormalidade_agua, sorted by description, with codigo as
    ''' the bound value.
    ''' </summary>
    Sub AlimentaOcorrencia()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo, descricao from tb_anormalidade_agua order by descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmAguaOS
                .cmbOcorrencia.DataSource = ds.Tables(0).DefaultView
                .cmbOcorrencia.DisplayMember = "descricao"
                .cmbOcorrencia.ValueMember = "codigo"
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ' ALIMENTAR GRID
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        ' Loads every order that has not been deleted, with its occurrence, service and requester
        ' names, and binds the result to the given grid. It then sets captions and widths for the
        ' first ten columns. Errors in the outer block are swallowed.
        Try
            Dim dsTodosReg As New DataSet

            ' The tb_tributos conditions sit in the LEFT JOIN, so an order whose service has no
            ' tb_tributos row with sistema 1 for the year the order was opened is still listed.
            Dim strSeleciona As String = "SELECT dbo.tb_agua_os.id, " &
                                             "dbo.tb_agua_os.data_hora_abertura, " &
                                             "dbo.tb_agua_os.codigo_ocorrencia, " &
                                             "dbo.tb_anormalidade_agua.descricao, " &
                                             "dbo.tb_agua_os.codigo_servico, " &
                                             "dbo.tb_tributos.descricao AS servico, " &
                                             "dbo.tb_agua_os.contribuinte_requerente, " &
                                             "dbo.tb_contribuinte.nome, " &
                                             "dbo.tb_agua_os.cadastro_ligacao, " &
                                             "dbo.tb_agua_os.valor_servico, " &
                                             "dbo.tb_agua_os.qtd_parcela, " &
                                             "dbo.tb_agua_os.ano_inicio_cobranca, " &
                                             "dbo.tb_agua_os.mes_inicio_cobranca, " &
                                             "dbo.tb_agua_os.prioridade, " &
                                             "dbo.tb_agua_os.previsao_conclusao, " &
                                             "dbo.tb_agua_os.data_liberacao, " &
                                             "dbo.tb_agua_os.concluido, " &
                                             "dbo.tb_agua_os.conclusao, " &
                                             "dbo.tb_agua_os.observacoes " &
                                         "FROM dbo.tb_agua_os " &
                                         "LEFT JOIN dbo.tb_anormalidade_agua ON dbo.tb_agua_os.codigo_ocorrencia = dbo.tb_anormalidade_agua.codigo " &
                                         "LEFT JOIN dbo.tb_tributos ON dbo.tb_agua_os.codigo_servico = dbo.tb_tributos.tributo " &
                                         "AND tb_tributos.sistema = 1 AND tb_tributos.exercicio = YEAR ( tb_agua_os.data_hora_abertura ) " &
                                         "LEFT JOIN dbo.tb_contribuinte ON dbo.tb_agua_os.contribuinte_requerente = dbo.tb_contribuinte.codigo " &
                                         "WHERE dbo.tb_agua_os.dtexclusao is null"

            Dim myCommand As New SqlClient.SqlCommand(strSeleciona, conn)

            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim dataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(myCommand)
                ' Constraints are switched off so that the joined result can be filled without the
                ' DataSet rejecting rows because of key or null rules it infers.
                dsTodosReg.EnforceConstraints = False
                dataAdapter.Fill(dsTodosReg)

            Catch ex As System.Data.OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' A fill error is only shown to the user; execution then continues and binds
                ' whatever the DataSet holds.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                myCommand.Dispose()
            End Try

            ' DataMember is set to the first table's name, so the grid shows that table rather
            ' than the DataSet's table list.
            grid.DataSource = dsTodosReg
            grid.DataMember = dsTodosReg.Tables(0).ToString
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Column indexes follow the order of the SELECT list above: 0 is id, 1 opening date, 2
            ' occurrence code, 3 its description, 4 service code, 5 service name, 6 requester
            ' code, 7 requester name, 8 registration and 9 fee. Reordering the query shifts every
            ' caption below.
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

            ' The description column gets an empty caption, so it reads as a continuation of the
            ' occurrence code column beside it.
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
    ''' Fills the connection combo with every registration in tb_cadlig_agua, shown by owner name
    ''' and bound to the cadastro number. The LEFT JOIN keeps registrations without a matching
    ''' owner, with a blank name.
    ''' </summary>
    Sub AlimentaContribuinteLig()
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT tb_cadlig_agua.cadastro, tb_contribuinte.nome" &
                                                   " FROM tb_cadlig_agua" &
                                                   " LEFT JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo" &
                                                   " ORDER BY tb_contribuinte.nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmAguaOS
                .cmbContribuinteLig.DataSource = ds.Tables(0).DefaultView
                .cmbContribuinteLig.DisplayMember = "nome"
                .cmbContribuinteLig.ValueMember = "cadastro"
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fills the requester combo with taxpayers that have no exclusion date, sorted by name, with
    ''' codigo as the bound value.
    ''' </summary>
    Sub AlimentaContribuinteReq()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo, nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)

            With FrmAguaOS
                .cmbContribuinteReq.DataSource = ds.Tables(0).DefaultView
                .cmbContribuinteReq.DisplayMember = "nome"
                .cmbContribuinteReq.ValueMember = "codigo"
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Function BuscaContribuinte(ByVal codigo As Integer)
        ' Existence check for a taxpayer code. It returns "Erro" when no row matches and "" when
        ' one or more do, so callers compare against the text rather than a Boolean.
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim nRegs As Integer = cmd.ExecuteScalar
        CadSis.conn.Close()
        If nRegs = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Same existence check for a water-connection registration number. It returns "Erro" when the
    ''' registration is absent and "" otherwise.
    ''' </summary>
    Function BuscaContribuinteLig(ByVal codigo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)

        cmd.CommandText = "Select count(*) from tb_cadlig_agua where CADASTRO = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
        Dim nRegs As Integer = cmd.ExecuteScalar
        CadSis.conn.Close()
        If nRegs = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    Function BuscaOS(ByVal dataAbertura As String, ByVal numeroOS As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String)
        ' Searches open orders, meaning neither concluded nor deleted. Each non-empty argument
        ' adds one equality filter. The result is a DataTable, or Nothing after showing a message
        ' when anything fails, including a non-numeric filter text.
        Try
            Dim dt As New DataTable
            Dim sql As String
            Dim da As SqlDataAdapter

            ' Seleção is the constant bit 1 on every row, so each found order starts out marked as
            ' selected.
            sql = "SELECT CONVERT (BIT,'1') AS Seleção, " &
                  "[dbo].[tb_agua_os].[id], " &
                  "[dbo].[tb_agua_os].[data_hora_abertura], " &
                  "[dbo].[tb_agua_os].[codigo_ocorrencia], " &
                  "dbo.tb_anormalidade_agua.descricao, " &
                  "[dbo].[tb_agua_os].[codigo_servico], " &
                  "[dbo].[tb_tributos].[descricao] AS servico, " &
                  "[dbo].[tb_agua_os].[contribuinte_requerente], " &
                  "[dbo].[tb_contribuinte].[nome], " &
                  "[dbo].[tb_agua_os].[cadastro_ligacao], " &
                  "[dbo].[tb_agua_os].[valor_servico], " &
                  "[dbo].[tb_agua_os].[qtd_parcela], " &
                  "[dbo].[tb_agua_os].[ano_inicio_cobranca], " &
                  "[dbo].[tb_agua_os].[mes_inicio_cobranca], " &
                  "[dbo].[tb_agua_os].[prioridade], " &
                  "[dbo].[tb_agua_os].[previsao_conclusao], " &
                  "[dbo].[tb_agua_os].[data_liberacao], " &
                  "[dbo].[tb_agua_os].[concluido], " &
                  "[dbo].[tb_agua_os].[conclusao], " &
                  "[dbo].[tb_agua_os].[observacoes] " &
                  "FROM [dbo].[tb_agua_os] " &
                  "LEFT JOIN [dbo].[tb_anormalidade_agua] ON [dbo].[tb_agua_os].[codigo_ocorrencia] = [dbo].[tb_anormalidade_agua].[codigo] " &
                  "LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_agua_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] " &
                  "AND [dbo].[tb_tributos].[sistema] = 1 AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_agua_os].[data_hora_abertura] ) " &
                  "LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_agua_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] " &
                  "WHERE [dbo].[tb_agua_os].[dtexclusao] IS NULL " &
                  "AND [dbo].[tb_agua_os].[concluido] IS NULL"

            ' Each optional filter is appended to the SQL here, and its parameter is added further
            ' down under the same condition. The two blocks must stay in step, or the query will
            ' reference an undeclared parameter.
            If dataAbertura <> "" Then
                sql = sql & " AND CAST([dbo].[tb_agua_os].[data_hora_abertura] AS DATE) = @dataAbertura"
            End If

            If numeroOS <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[id] = @numeroOS"
            End If

            If servico <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[codigo_servico] = @servico"
            End If

            If contribuinte <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[contribuinte_requerente] = @contribuinte"
            End If

            If cadastro <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[cadastro_ligacao] = @cadastro"
            End If

            da = New SqlClient.SqlDataAdapter(sql, conn)

            If dataAbertura <> "" Then
                ' The date text is expected as dd/mm/yyyy. Characters 7-10, 4-5 and 1-2 are
                ' rearranged into yyyy-mm-dd, which SQL Server converts to DATE for the comparison
                ' with the opening date's day.
                da.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2)
            End If

            If numeroOS <> "" Then
                ' Convert.ToInt32 throws on text that is not a whole number. The Catch then
                ' reports "OS not found" and returns Nothing.
                da.SelectCommand.Parameters.Add("@numeroOS", SqlDbType.Int).Value = Convert.ToInt32(numeroOS)
            End If

            If servico <> "" Then
                da.SelectCommand.Parameters.Add("@servico", SqlDbType.Int).Value = Convert.ToInt32(servico)
            End If

            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Convert.ToInt32(contribuinte)
            End If

            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = Convert.ToInt32(cadastro)
            End If

            da.Fill(dt)
            Return dt

        Catch ex As Exception
            MsgBox("Não foi possível encontrar a OS. " & ex.Message)
            Return Nothing
        End Try
    End Function

    Function EncerrarOS(ByVal idOS As Integer, ByVal dataConclusao As Date, ByVal observacao As String)
        ' Concludes an order by writing the conclusion date, the closing note and the current
        ' user. After this, BuscaOS no longer lists it, and the report labels it 'Concluído'. It
        ' returns True on success. On failure it shows the error and returns the dialog result
        ' instead.
        Try
            Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
            ' No check on concluido or dtexclusao is made, so running it again on a concluded or
            ' deleted order overwrites the earlier conclusion data.
            cmd.CommandText = "UPDATE [dbo].[tb_agua_os] SET [dbo].[tb_agua_os].[concluido] = @dataConclusao, [dbo].[tb_agua_os].[conclusao] = @observacao, [dbo].[tb_agua_os].[usuario_conclusao] = @usuarioConclusao WHERE [dbo].[tb_agua_os].[id] = @idOS"

            cmd.Parameters.Add("@idOS", SqlDbType.Int).Value = idOS
            cmd.Parameters.Add("@dataConclusao", SqlDbType.DateTime).Value = dataConclusao
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            cmd.Parameters.Add("@usuarioConclusao", SqlDbType.Int).Value = WkCodUsuario

            If CadSis.conn.State = ConnectionState.Closed Then CadSis.conn.Open()
            cmd.ExecuteNonQuery()
            cmd = Nothing
            CadSis.conn.Close()

            Return True

        Catch ex As Exception
            Return MsgBox("Não foi possível encerrar a OS nº " & idOS & ". " & ex.Message)
        End Try
    End Function

    Function BuscaOSRelatorio(ByVal status As String, ByVal dataAbertura As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String, ByVal chkAbertura As CheckBox, ByVal chkConclusao As CheckBox, ByVal chkExclusao As CheckBox, ByVal chkContribuinte As CheckBox, ByVal chkLigacao As CheckBox, ByVal chkOcorrencia As CheckBox, ByVal chkServico As CheckBox, ByVal chkStatus As CheckBox, ByVal chkOS As CheckBox)
        ' Builds the status report query. Each row gets a derived status label, the filters come
        ' from the given texts, and the sort order comes from the checked boxes. It returns the
        ' filled DataTable, or Nothing after showing the error.
        Try
            Dim dt As New DataTable
            Dim sql As String
            Dim da As SqlDataAdapter
            ' The CASE checks concluido before dtexclusao, so an order that is both concluded and
            ' deleted is labelled 'Concluído'.
            sql = "SELECT CASE " &
                  "WHEN [dbo].[tb_agua_os].[concluido] IS NOT NULL " &
                  "THEN 'Concluído' " &
                  "WHEN [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL " &
                  "THEN 'Excluído' " &
                  "ELSE 'Aberto' " &
                  "END AS status, " &
                  "[dbo].[tb_agua_os].[id], " &
                  "[dbo].[tb_agua_os].[data_hora_abertura], " &
                  "CAST ( [dbo].[tb_agua_os].[codigo_ocorrencia] AS VARCHAR ) + ' - ' + dbo.tb_anormalidade_agua.descricao AS ocorrencia, " &
                  "CAST ( [dbo].[tb_agua_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, " &
                  "CAST ( [dbo].[tb_agua_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, " &
                  "[dbo].[tb_agua_os].[cadastro_ligacao], " &
                  "[dbo].[tb_agua_os].[valor_servico], " &
                  "[dbo].[tb_agua_os].[qtd_parcela], " &
                  "CAST ( [dbo].[tb_agua_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_agua_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, " &
                  "[dbo].[tb_agua_os].[prioridade], " &
                  "[dbo].[tb_agua_os].[previsao_conclusao], " &
                  "[dbo].[tb_agua_os].[concluido], " &
                  "[dbo].[tb_agua_os].[dtexclusao] " &
                  "FROM [dbo].[tb_agua_os] " &
                  "LEFT JOIN [dbo].[tb_anormalidade_agua] ON [dbo].[tb_agua_os].[codigo_ocorrencia] = [dbo].[tb_anormalidade_agua].[codigo] " &
                  "LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_agua_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] " &
                  "AND [dbo].[tb_tributos].[sistema] = 1 AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_agua_os].[data_hora_abertura] ) " &
                  "LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_agua_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] " &
                  "WHERE 1 = 1"

            ' Only the exact upper-case texts with accents select a status filter. Any other
            ' value, including an empty string, adds none and lists every status.
            If status = "ABERTOS" Then
                sql = sql & " AND [dbo].[tb_agua_os].[dtexclusao] IS NULL AND [dbo].[tb_agua_os].[concluido] IS NULL"
            ElseIf status = "CONCLUÍDOS" Then
                sql = sql & " AND [dbo].[tb_agua_os].[concluido] IS NOT NULL"
            ElseIf status = "EXCLUÍDOS" Then
                sql = sql & " AND [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL"
            End If

            ' Unlike BuscaOS, there is no order-number filter here. The remaining filters work the
            ' same way and need matching parameter blocks further down.
            If dataAbertura <> "" Then
                sql = sql & " AND CAST([dbo].[tb_agua_os].[data_hora_abertura] AS DATE) = @dataAbertura"
            End If

            If servico <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[codigo_servico] = @servico"
            End If

            If contribuinte <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[contribuinte_requerente] = @contribuinte"
            End If

            If cadastro <> "" Then
                sql = sql & " AND [dbo].[tb_agua_os].[cadastro_ligacao] = @cadastro"
            End If
            ' The ORDER BY clause is only opened when at least one of these boxes is checked.
            ' chkOS is part of this test, so on its own it sorts by the order id.
            If chkStatus.Checked Or chkOS.Checked Or chkAbertura.Checked Or chkConclusao.Checked Or chkExclusao.Checked Or chkContribuinte.Checked Or chkLigacao.Checked Or chkOcorrencia.Checked Or chkServico.Checked Then
                Dim aux As String = ""

                ' aux starts empty and becomes ", " after the first key, so only later keys get a
                ' separator. For example, status plus opening date gives "ORDER BY status,
                ' [dbo].[tb_agua_os].[data_hora_abertura]".
                sql = sql + " ORDER BY "


                If chkStatus.Checked = True Then
                    ' status here is the CASE alias from the SELECT list, which SQL Server accepts
                    ' in ORDER BY, so orders sort by their label text.
                    sql = sql + "status"
                    aux = ", "
                End If

                If chkOS.Checked Then
                    sql = sql + aux + "[dbo].[tb_agua_os].[id]"
                    aux = ", "
                End If

                ' Sort keys follow the fixed sequence of these blocks, not the order in which the
                ' user ticked the boxes.
                If chkAbertura.Checked Then
                    sql = sql + aux + "[dbo].[tb_agua_os].[data_hora_abertura]"
                    aux = ", "
                End If


                If chkConclusao.Checked = True Then

                    sql = sql + aux + " [dbo].[tb_agua_os].[concluido]"

                    aux = ", "
                End If

                If chkExclusao.Checked = True Then

                    sql = sql + aux + " [dbo].[tb_agua_os].[dtexclusao]"

                    aux = ", "
                End If


                If chkServico.Checked = True Then

                    sql = sql + aux + " [dbo].[tb_agua_os].[codigo_servico]"

                    aux = ", "

                End If

                If chkOcorrencia.Checked = True Then
                    sql = sql + aux + " [dbo].[tb_agua_os].[codigo_ocorrencia]"

                    aux = ", "

                End If

                If chkContribuinte.Checked Then

                    sql = sql + aux + " [dbo].[tb_agua_os].[contribuinte_requerente]"

                    aux = ", "

                End If

                If chkLigacao.Checked Then

                    sql = sql + aux + " [dbo].[tb_agua_os].[cadastro_ligacao]"

                    aux = ", "

                End If

            End If
            ' The ORDER BY, if any, was appended after all WHERE filters, so every parameter added
            ' below still matches a placeholder in the WHERE part.
            da = New SqlClient.SqlDataAdapter(sql, conn)

            If dataAbertura <> "" Then
                ' The same dd/mm/yyyy to yyyy-mm-dd rearrangement as in BuscaOS, so the date text
                ' must follow that layout.
                da.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2)
            End If

            If servico <> "" Then
                da.SelectCommand.Parameters.Add("@servico", SqlDbType.Int).Value = Convert.ToInt32(servico)
            End If

            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Convert.ToInt32(contribuinte)
            End If

            If cadastro <> "" Then
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.Int).Value = Convert.ToInt32(cadastro)
            End If

            ' Fill opens and closes the form-level connection itself when it is closed, so no
            ' explicit Open or Close is needed here.
            da.Fill(dt)

            Return dt

        Catch ex As Exception
            MsgBox("Não foi possível trazer os registros. " & ex.Message)
            Return Nothing
        End Try
    End Function

End Class
