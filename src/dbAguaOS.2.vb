' Backs the service-order form FrmAguaOS with SQL Server access through the shared connection
' conn. It fills the form's combo boxes and grid, loads one tb_agua_os row into the controls,
' steps through rows by id, inserts or updates an order and writes its instalment rows to
' tb_agua_os_parcelas, marks orders deleted or concluded, and runs filtered searches. Methods that
' run commands open conn only when it is closed and close it when done, so a caller that needs
' conn kept open across calls must open it first, as the Move methods do around Carregar. Failures
' are rethrown, shown in a message box, or turned into the string "Erro".
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class dbAguaOS
    ''' <summary>
    ''' Used only by GravarItens, to split a service value into instalment amounts.
    ''' </summary>
    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral()
    End Sub

    ''' <summary>
    ''' Resets FrmAguaOS for a new entry. Combos lose their selection, the value shows "0,00", the
    ''' two dates return to now and today, and both group boxes are re-enabled. TxtAnoCobranca is
    ''' first blanked and later set to the current year, so the year field ends holding Year(Now)
    ''' while the month stays blank. Carregar calls this first, so any field the loaded row does not
    ''' set shows these defaults.
    ''' </summary>
    Sub Limpar()
        With FrmAguaOS

            .dtDataAbertura.Value = Now
            .cmbOcorrencia.SelectedIndex = -1
            .cmbServico.SelectedIndex = -1
            .txtValorServico.Text = "0,00"
            .txtQtdParcelas.Text = ""
            .TxtAnoCobranca.Text = ""
            .TxtMesCobranca.Text = ""
            .cmbPrioridade.SelectedIndex = -1
            .txtContribuinteReq.Text = ""
            .cmbContribuinteReq.SelectedValue = -1
            .txtCadastroLigacao.Clear()
            .cmbContribuinteLig.SelectedValue = -1
            .txtLogradouro.Clear()
            .txtID.Clear()

            .TxtAnoCobranca.Text = Year(Now)
            .TxtMesCobranca.Text = ""
            .dtPrevisaoConclusao.Value = Today

            .txtBairro.Clear()
            .txtComplemento.Clear()
            .txtCidade.Clear()
            .txtObservacao.Clear()

            .GrOS.Enabled = True
            .GrLig.Enabled = True

        End With
    End Sub

    ''' <summary>
    ''' Fills the form from the tb_agua_os row whose id matches. Rows(0) throws when no row exists,
    ''' and the Catch rethrows it, so the caller gets the error with the form already cleared by
    ''' Limpar. Fill opens and closes conn itself only when it is closed, so when called from the
    ''' Move methods with conn open it stays open.
    ''' </summary>
    Sub Carregar(ByVal id As Integer)
        Try
            Limpar()
            Dim ds As New DataSet
            ' The id is passed as a typed parameter. Every column below is read by name, so a
            ' renamed column breaks the load at run time.
            Dim da As New SqlDataAdapter("Select * from tb_agua_os where id = @id", conn)
            da.SelectCommand.Parameters.Add("@id", SqlDbType.Int).Value = id
            da.Fill(ds)

            Dim row As DataRow = ds.Tables(0).Rows(0)

            With FrmAguaOS
                .txtID.Text = row("id").ToString()
                ' Date columns go through ToString and then CDate, so they are parsed with the
                ' current culture.
                .dtDataAbertura.Value = CDate(row("data_hora_abertura").ToString())
                .cmbOcorrencia.SelectedValue = row("codigo_ocorrencia")
                .cmbServico.SelectedValue = row("codigo_servico")

                .txtContribuinteReq.Text = row("contribuinte_requerente").ToString()
                ' The requerente combo is set only when the column is not null. A non-numeric text
                ' would make CInt throw and fail the whole load.
                If .txtContribuinteReq.Text <> "" Then
                    .cmbContribuinteReq.SelectedValue = CInt(.txtContribuinteReq.Text)
                End If

                .txtCadastroLigacao.Text = row("cadastro_ligacao").ToString()
                ' When the order has a connection record, CarregaCadLigacao fills the address
                ' fields. Because txtContribuinteReq is already set at this point, it replaces the
                ' requerente only when the row had none.
                If .txtCadastroLigacao.Text <> "" Then
                    .cmbContribuinteLig.SelectedValue = CLng(.txtCadastroLigacao.Text)
                    CarregaCadLigacao(.txtCadastroLigacao.Text)
                End If
                .txtValorServico.Text = row("valor_servico").ToString()
                .txtQtdParcelas.Text = row("qtd_parcela").ToString()
                .TxtAnoCobranca.Text = row("ano_inicio_cobranca").ToString()
                .TxtMesCobranca.Text = row("mes_inicio_cobranca").ToString()

                ' The stored prioridade text is converted implicitly to an index, so it must hold
                ' a whole number within the combo's item range, or the assignment throws.
                .cmbPrioridade.SelectedIndex = row("prioridade").ToString()
                .dtPrevisaoConclusao.Value = CDate(row("previsao_conclusao").ToString())
                .txtObservacao.Text = row("observacoes").ToString()
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Looks up one tb_cadlig_agua row by cadastro and copies its address into the form. logradouro
    ''' and cidade are built in SQL by concatenation, so when either part is NULL the whole column
    ''' is NULL and that text box keeps its previous text. Every error is swallowed by the empty
    ''' Catch, including a missing row, and the form is then left unchanged.
    ''' </summary>
    Sub CarregaCadLigacao(cadastro As Integer)
        Try
            Dim dsCadLigacao As New DataSet
            Dim daCadLigacao As New SqlDataAdapter("SELECT tb_cadlig_agua.contribuinte, ( CAST ( tb_logradouro.nome AS VARCHAR (100)) + ', ' + CAST ( tb_cadlig_agua.numero AS VARCHAR (100))) AS logradouro, tb_cadlig_agua.bairro, tb_cadlig_agua.complemento, ( CAST ( tb_cidades.CidNome AS VARCHAR (100)) + ' - ' + CAST ( tb_estados.EstadoSigla AS VARCHAR (100))) AS cidade FROM tb_cadlig_agua LEFT JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo LEFT JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo LEFT JOIN tb_cidades ON tb_cadlig_agua.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON tb_cadlig_agua.uf = tb_estados.EstadoID AND tb_cidades.EstadoID = tb_estados.EstadoID WHERE tb_cadlig_agua.cadastro = @cadastro", conn)
            daCadLigacao.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daCadLigacao.Fill(dsCadLigacao)

            Dim rowCadLig As DataRow = dsCadLigacao.Tables(0).Rows(0)

            With FrmAguaOS
                ' The connection's contribuinte becomes the requerente only when none is set yet.
                ' A NULL contribuinte here throws and ends the method through the empty Catch.
                If .txtContribuinteReq.Text = "" Then
                    .txtContribuinteReq.Text = rowCadLig("contribuinte")
                    .cmbContribuinteReq.SelectedValue = CInt(rowCadLig("contribuinte"))
                End If
                If Not IsDBNull(rowCadLig("logradouro")) Then
                    .txtLogradouro.Text = rowCadLig("logradouro").ToString()
                End If
                If Not IsDBNull(rowCadLig("bairro")) Then
                    .txtBairro.Text = rowCadLig("bairro").ToString()
                End If
                If Not IsDBNull(rowCadLig("complemento")) Then
                    .txtComplemento.Text = rowCadLig("complemento").ToString()
                End If
                If Not IsDBNull(rowCadLig("cidade")) Then
                    .txtCidade.Text = rowCadLig("cidade").ToString()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the connection combo and the four address boxes. txtCadastroLigacao and the
    ''' requerente are left as they are.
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

    ''' <summary>
    ''' Loads the row with the smallest id. The count query guards the second query: ExecuteScalar
    ''' returns Nothing on an empty result, which Carregar would receive as id 0. The second query
    ''' sorts ascending, and ExecuteScalar returns only its first id. Neither query filters on
    ''' dtexclusao, so rows marked deleted can be reached here.
    ''' </summary>
    Sub MovePrimeiro()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim Wkcont As Integer

            cmd.CommandText = "Select count(*) from tb_agua_os"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' The scalar count is converted implicitly to Integer. conn is closed right after this
            ' and reopened below for the next query.
            Wkcont = cmd.ExecuteScalar

            conn.Close()
            If Wkcont > 0 Then

                cmd.CommandText = "Select id from tb_agua_os order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' Carregar runs while conn is open. Any error it raises is shown by the Catch,
                ' which closes conn; the form can still be left cleared.
                Carregar(cmd.ExecuteScalar)
                conn.Close()

            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub MoveAnterior(ByVal id As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim Wkcont As Integer

            cmd.CommandText = "Select count(*) from tb_agua_os where id < @id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Wkcont = cmd.ExecuteScalar

            conn.Close()
            If Wkcont > 0 Then

                cmd.CommandText = "Select id from tb_agua_os where id < @id order by id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works like MoveAnterior in the other direction. The ascending sort makes ExecuteScalar
    ''' return the smallest id greater than id, so with ids 3, 7 and 9, id 3 loads row 7. At the
    ''' last row the count is 0 and nothing changes.
    ''' </summary>
    Sub MoveProximo(ByVal id As Integer)
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim Wkcont As Integer

            cmd.CommandText = "Select count(*) from tb_agua_os where id > @id"
            cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Wkcont = cmd.ExecuteScalar
            conn.Close()
            If Wkcont > 0 Then
                cmd.CommandText = "Select id from tb_agua_os where id > @id order by id"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row with the largest id by reading the first value of a descending sort. On an
    ''' empty table nothing is loaded.
    ''' </summary>
    Sub MoveUltimo()
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim Wkcont As Integer

            cmd.CommandText = "Select count(*) from tb_agua_os"
            cmd.Connection = conn

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            Wkcont = cmd.ExecuteScalar

            conn.Close()
            If Wkcont > 0 Then
                cmd.CommandText = "Select id from tb_agua_os Order By id desc"
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                Carregar(cmd.ExecuteScalar)
                conn.Close()
            End If
        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the order deleted instead of removing it, stamping the current time and the user in
    ''' WkCodUsuario. AlimentaGrid and BuscaOS leave out rows with dtexclusao set. Exceptions are
    ''' not caught here and reach the caller.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)
        Dim cmd As New SqlCommand("", conn)

        cmd.CommandText = "update tb_agua_os set dtexclusao=@data,usuario_exclusao=@usuario WHERE id = @id"
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Sets dtexclusao on every instalment row whose id_os matches. No user column is written. As
    ''' in DeletaRegistro, errors reach the caller.
    ''' </summary>
    Sub DeletaRegistroItens(ByVal id As Integer)
        Dim cmd As New SqlCommand("", conn)

        cmd.CommandText = "update tb_agua_os_parcelas set dtexclusao=@data WHERE id_os = @id"
        cmd.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
        cmd.Parameters.Add("@id", SqlDbType.Int).Value = id
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

    ''' <summary>
    ''' Saves an order. Status "N" inserts a full row, and any other status updates only observacoes
    ''' of row id. String arguments are converted to their SQL types when the command runs, so a
    ''' non-numeric code or an unparsable date fails there and the Catch rethrows it. When the value
    ''' is above zero and status is not "A", GravarItens then writes the instalments. A final
    ''' message box reports an insert or an update.
    ''' </summary>
    Sub Gravar(ByVal id As String, ByVal data_hora_abertura As String, ByVal codigo_servico As String, ByVal codigo_ocorrencia As String, ByVal cadastro_ligacao As String, ByVal observacoes As String, ByVal valor_servico As Decimal, ByVal qtd_parcela As String, ByVal prioridade As String, ByVal previsao_conclusao As String, ByVal contribuinte_requerente As Double, ByVal ano_inicio_cobranca As String, ByVal mes_inicio_cobranca As String, ByVal status As String)
        Try
            ' Validation runs before any database access. An order with a value above zero and a
            ' status other than "A" must give a year, a month and an instalment count. An order
            ' with valor_servico 0 may leave all three blank.
            If valor_servico > 0 And status <> "A" And (ano_inicio_cobranca = "" Or mes_inicio_cobranca = "" Or qtd_parcela = "") Then
                Throw New Exception("Informe o ano e o mês de início da cobrança e a quantidade de parcelas.")
            End If

            Dim WkRecNum As Double = 0
            Dim cmd As New SqlCommand("", conn)

            ' The command text and its parameters are chosen by the same status test, so the two
            ' If blocks must agree. The update binds only @id and @observacoes.
            If status = "N" Then
                cmd.CommandText = "INSERT INTO tb_agua_os (data_hora_abertura, usuario_abertura, codigo_servico, codigo_ocorrencia, cadastro_ligacao, observacoes, valor_servico, qtd_parcela, prioridade, previsao_conclusao,contribuinte_requerente,ano_inicio_cobranca,mes_inicio_cobranca) VALUES (@data_hora_abertura, @usuario_abertura, @codigo_servico, @codigo_ocorrencia, @cadastro_ligacao, @observacoes, @valor_servico, @qtd_parcela, @prioridade, @previsao_conclusao,@contribuinte_requerente,@ano_inicio_cobranca,@mes_inicio_cobranca)"
            Else
                cmd.CommandText = "UPDATE tb_agua_os set  observacoes = @observacoes where id = @id"
                cmd.Parameters.Add("@id", SqlDbType.BigInt).Value = id
            End If

            If status = "N" Then
                cmd.Parameters.Add("@data_hora_abertura", SqlDbType.DateTime).Value = data_hora_abertura
                cmd.Parameters.Add("@usuario_abertura", SqlDbType.Int).Value = WkCodUsuario
                cmd.Parameters.Add("@codigo_servico", SqlDbType.Int).Value = codigo_servico
                cmd.Parameters.Add("@codigo_ocorrencia", SqlDbType.Int).Value = codigo_ocorrencia
                cmd.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = cadastro_ligacao
                cmd.Parameters.Add("@observacoes", SqlDbType.VarChar).Value = observacoes
                cmd.Parameters.Add("@valor_servico", SqlDbType.Decimal).Value = valor_servico
                cmd.Parameters.Add("@qtd_parcela", SqlDbType.Int).Value = qtd_parcela
                cmd.Parameters.Add("@prioridade", SqlDbType.VarChar).Value = prioridade
                cmd.Parameters.Add("@previsao_conclusao", SqlDbType.DateTime).Value = previsao_conclusao
                cmd.Parameters.Add("@contribuinte_requerente", SqlDbType.BigInt).Value = contribuinte_requerente

                ' A blank year or month is stored as NULL. On this insert path that happens only
                ' when valor_servico is 0 or less, because the check above refuses blanks
                ' otherwise.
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

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            ' ExecuteNonQuery returns the number of affected rows. If at least one row changed,
            ' fIdentity replaces that count, and it must run here while conn is still open,
            ' because @@IDENTITY belongs to the session. On the update path this gives whatever
            ' @@IDENTITY holds for the session, not the id argument. With 0 rows, WkRecNum stays
            ' 0.
            WkRecNum = cmd.ExecuteNonQuery

            If WkRecNum > 0 Then
                WkRecNum = fIdentity()
            End If

            If status <> "A" Then
                ' Writes WkRecNum into txtID for every status except "A". After an insert the form
                ' shows the new id, or 0 when no row was written, or -99 when fIdentity failed.
                FrmAguaOS.txtID.Text = WkRecNum
            End If


            conn.Close()

            ' Instalments are written for every status except "A", using the id from fIdentity.
            ' Blank year, month or count was refused above, before the insert.
            If valor_servico > 0 And status <> "A" Then
                ' GravarItens signals failure with the string "Erro" after showing its own
                ' message. That result becomes an exception which the Catch rethrows, and the
                ' order row itself is already saved by then.
                If GravarItens(WkRecNum, ano_inicio_cobranca, mes_inicio_cobranca, valor_servico, qtd_parcela, codigo_servico, cadastro_ligacao) = "Erro" Then Throw New Exception("As parcelas da Ordem de Serviço não foram gravadas.")
            End If

            If status = "N" Then
                MsgBox("Ordem de Serviço gravada com sucesso!", vbInformation)
            Else
                MsgBox("Ordem de Serviço alterada com sucesso!", vbInformation)
            End If
            status = ""

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes parcela rows to tb_agua_os_parcelas, one per month starting at ano/mes. With more
    ''' than one instalment, dbGeral.ValorParcelas supplies two amounts: item 1 goes to every
    ''' instalment but the last, and item 0 goes to the last. With parcela 1 the single row gets the
    ''' full valor. With parcela 0 or less the loop does not run, nothing is written and "" is
    ''' returned. Otherwise it returns "" on success, or "Erro" after showing the exception.
    ''' </summary>
    Function GravarItens(ByVal id_os As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal valor As Decimal, ByVal parcela As Integer, ByVal codigo_servico As Integer, ByVal cadastro_ligacao As Double)
        Try
            Dim listaParcelas As New ArrayList
            Dim primeiraParcela As Decimal = 0
            Dim demaisParcelas As Decimal = 0

            If parcela > 1 Then

                listaParcelas = objGeral.ValorParcelas(valor, parcela, 0)

                primeiraParcela = CDec(listaParcelas(0))
                demaisParcelas = CDec(listaParcelas(1))
            Else
                primeiraParcela = valor
                demaisParcelas = valor
            End If

            ' For parcela 3 the rows are numbered 1, 2 and 3, with amounts listaParcelas(1),
            ' listaParcelas(1) and listaParcelas(0). The valor argument is reused to hold each
            ' row's amount.
            For i = 1 To parcela

                If i = parcela Then
                    valor = primeiraParcela
                Else
                    valor = demaisParcelas
                End If

                Dim cmd As New SqlCommand("", conn)
                cmd.CommandText = "INSERT INTO tb_agua_os_parcelas(id_os,codigo_servico,ano_vencimento,mes_vencimento,parcela,valor,cadastro_ligacao) values(@id_os,@codigo_servico,@ano_vencimento,@mes_vencimento,@parcela,@valor,@cadastro_ligacao)"

                cmd.Parameters.Add("@id_os", SqlDbType.BigInt).Value = id_os
                cmd.Parameters.Add("@codigo_servico", SqlDbType.Int).Value = codigo_servico
                cmd.Parameters.Add("@ano_vencimento", SqlDbType.Int).Value = ano
                cmd.Parameters.Add("@mes_vencimento", SqlDbType.Int).Value = mes
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = i
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
                cmd.Parameters.Add("@cadastro_ligacao", SqlDbType.BigInt).Value = cadastro_ligacao

                ' Each instalment opens and closes conn on its own, so rows inserted before a
                ' failure remain in the table.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                cmd.ExecuteNonQuery()
                cmd = Nothing
                conn.Close()

                ' Advances the due month after each insert and wraps December to January of the
                ' next year. Starting at month 11 of year Y with 3 instalments gives 11/Y, 12/Y
                ' and 1/Y+1.
                If mes = 12 Then
                    mes = 1
                    ano = ano + 1

                Else
                    mes = mes + 1
                End If

            Next

            Return ""
        Catch ex As Exception
            ' conn is closed and the message is shown here. Gravar then raises only its own
            ' generic instalment error.
            conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function

    Function fIdentity() As Integer
        Try
            Dim dt As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(dt)
            Return Integer.Parse(dt.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function

    ''' <summary>
    ''' Binds cmbServico to the tb_tributos rows of sistema 1 for the year in WkExercicio, showing
    ''' descricao and storing tributo as SelectedValue. Carregar sets SelectedValue against this
    ''' binding, so the list must be loaded first. Errors are rethrown.
    ''' </summary>
    Sub AlimentaServico()
        Try
            Dim da As New SqlDataAdapter("select tributo, descricao from tb_tributos where sistema = 1 and exercicio = @exercicio order by descricao", conn)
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
    ''' Binds cmbOcorrencia to every tb_anormalidade_agua row, with codigo as the value and
    ''' descricao as the text. Errors are rethrown.
    ''' </summary>
    Sub AlimentaOcorrencia()
        Try
            Dim da As New SqlDataAdapter("select codigo, descricao from tb_anormalidade_agua order by descricao", conn)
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

    ''' <summary>
    ''' Loads every order not marked deleted into the given DevExpress grid and sets up its first
    ''' ten columns by position. Captions and widths follow the column order of the SELECT, so
    ''' adding or reordering columns in the query shifts them. Columns from index 10 on keep the
    ''' grid's defaults.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DevExpress.XtraGrid.GridControl, ByVal grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            Dim WkDTS As New DataSet
            ' The tb_tributos conditions sit in its LEFT JOIN, so orders whose service has no
            ' sistema 1 row for the year of data_hora_abertura are still listed. Orders marked
            ' deleted are left out.
            Dim WkSQL As String = "SELECT dbo.tb_agua_os.id, dbo.tb_agua_os.data_hora_abertura, dbo.tb_agua_os.codigo_ocorrencia, dbo.tb_anormalidade_agua.descricao, dbo.tb_agua_os.codigo_servico, dbo.tb_tributos.descricao AS servico, dbo.tb_agua_os.contribuinte_requerente, dbo.tb_contribuinte.nome, dbo.tb_agua_os.cadastro_ligacao, dbo.tb_agua_os.valor_servico, dbo.tb_agua_os.qtd_parcela, dbo.tb_agua_os.ano_inicio_cobranca, dbo.tb_agua_os.mes_inicio_cobranca, dbo.tb_agua_os.prioridade, dbo.tb_agua_os.previsao_conclusao, dbo.tb_agua_os.data_liberacao, dbo.tb_agua_os.concluido, dbo.tb_agua_os.conclusao, dbo.tb_agua_os.observacoes FROM dbo.tb_agua_os LEFT JOIN dbo.tb_anormalidade_agua ON dbo.tb_agua_os.codigo_ocorrencia = dbo.tb_anormalidade_agua.codigo LEFT JOIN dbo.tb_tributos ON dbo.tb_agua_os.codigo_servico = dbo.tb_tributos.tributo AND tb_tributos.sistema = 1 AND tb_tributos.exercicio = YEAR ( tb_agua_os.data_hora_abertura ) LEFT JOIN dbo.tb_contribuinte ON dbo.tb_agua_os.contribuinte_requerente = dbo.tb_contribuinte.codigo WHERE dbo.tb_agua_os.dtexclusao is null"
            Dim WKCommando As New SqlCommand(WkSQL, conn)
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(WKCommando)
                WkDTS.EnforceConstraints = False
                da.Fill(WkDTS)
            Catch oleEx As OleDbException
                Throw New Exception("Erro BD : " & oleEx.Message)
            Catch ex As Exception
                ' Other errors only show a message, and the Finally closes conn either way. When
                ' Fill created no table, Tables(0) below throws into the outer empty Catch and the
                ' grid stays as it was.
                MsgBox(ex.Message)
            Finally
                conn.Close()
                WKCommando.Dispose()
            End Try
            grid.DataSource = WkDTS
            ' DataMember takes the table's name, which is what ToString returns for a DataTable.
            grid.DataMember = WkDTS.Tables(0).ToString

            'Alimentando o GRID
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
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

            ' Column 3 holds the occurrence description and column 5 the service description. Both
            ' get an empty caption.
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
    ''' Binds cmbContribuinteLig to every tb_cadlig_agua row, showing the owner's name and storing
    ''' cadastro. The LEFT JOIN keeps connections without a matching contribuinte; their name is
    ''' NULL, which sorts first.
    ''' </summary>
    Sub AlimentaContribuinteLig()
        Try
            Dim da As New SqlDataAdapter("SELECT tb_cadlig_agua.cadastro, tb_contribuinte.nome FROM tb_cadlig_agua LEFT JOIN tb_contribuinte ON tb_cadlig_agua.contribuinte = tb_contribuinte.codigo ORDER BY tb_contribuinte.nome", conn)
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
    ''' Binds cmbContribuinteReq only to contribuintes with no dt_exclusao, with codigo as the value
    ''' and nome as the text.
    ''' </summary>
    Sub AlimentaContribuinteReq()
        Try
            Dim da As New SqlDataAdapter("select codigo, nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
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

    ''' <summary>
    ''' Checks that a contribuinte code exists, including codes marked deleted, since no dt_exclusao
    ''' filter applies. Returns "Erro" when the count is 0 and "" otherwise, the same string
    ''' convention GravarItens uses. Exceptions are not caught.
    ''' </summary>
    Function BuscaContribuinte(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim Wkcont As Integer

        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        Wkcont = cmd.ExecuteScalar
        conn.Close()

        If Wkcont = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Runs the same check against tb_cadlig_agua by cadastro. The code is passed as Int, so only
    ''' cadastro values within Integer range can be looked up.
    ''' </summary>
    Function BuscaContribuinteLig(ByVal codigo As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim WkCont As Integer

        cmd.CommandText = "Select count(*) from tb_cadlig_agua where CADASTRO = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        WkCont = cmd.ExecuteScalar
        conn.Close()

        If WkCont = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Builds a filtered list of open orders for selection. Each non-blank argument adds one AND
    ''' clause and one matching parameter, and the two If chains must stay in step, because a clause
    ''' without its parameter makes the query fail. On error it shows a message and returns Nothing,
    ''' so callers must check the result before use.
    ''' </summary>
    Function BuscaOS(ByVal dataAbertura As String, ByVal numeroOS As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String)
        Try
            Dim dt As New DataTable
            ' Seleção is the constant 1, so every row found starts out checked. Concluded and
            ' deleted orders are never returned. As in AlimentaGrid, orders with no matching
            ' tb_tributos row for their opening year are still listed.
            Dim sql = "SELECT CONVERT (BIT,'1') AS Seleção, [dbo].[tb_agua_os].[id], [dbo].[tb_agua_os].[data_hora_abertura], [dbo].[tb_agua_os].[codigo_ocorrencia], dbo.tb_anormalidade_agua.descricao, [dbo].[tb_agua_os].[codigo_servico], [dbo].[tb_tributos].[descricao] AS servico, [dbo].[tb_agua_os].[contribuinte_requerente], [dbo].[tb_contribuinte].[nome], [dbo].[tb_agua_os].[cadastro_ligacao], [dbo].[tb_agua_os].[valor_servico], [dbo].[tb_agua_os].[qtd_parcela], [dbo].[tb_agua_os].[ano_inicio_cobranca], [dbo].[tb_agua_os].[mes_inicio_cobranca], [dbo].[tb_agua_os].[prioridade], [dbo].[tb_agua_os].[previsao_conclusao], [dbo].[tb_agua_os].[data_liberacao], [dbo].[tb_agua_os].[concluido], [dbo].[tb_agua_os].[conclusao], [dbo].[tb_agua_os].[observacoes] FROM [dbo].[tb_agua_os] LEFT JOIN [dbo].[tb_anormalidade_agua] ON [dbo].[tb_agua_os].[codigo_ocorrencia] = [dbo].[tb_anormalidade_agua].[codigo] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_agua_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = 1 AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_agua_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_agua_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE [dbo].[tb_agua_os].[dtexclusao] IS NULL AND [dbo].[tb_agua_os].[concluido] IS NULL"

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

            Dim da As New SqlDataAdapter(sql, conn)

            If dataAbertura <> "" Then
                ' dataAbertura is read by position as DD/MM/YYYY and rewritten as YYYY-MM-DD for
                ' the DATE comparison. Characters 7 to 10 give the year, 4 and 5 the month, and 1
                ' and 2 the day.
                da.SelectCommand.Parameters.Add("@dataAbertura", SqlDbType.VarChar).Value = Mid(dataAbertura, 7, 4) & "-" & Mid(dataAbertura, 4, 2) & "-" & Mid(dataAbertura, 1, 2)
            End If
            If numeroOS <> "" Then
                ' Convert.ToInt32 throws on non-numeric text, which lands in the Catch and its
                ' message box.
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

    ''' <summary>
    ''' Marks an order concluded with the given date, text and current user. The row is matched by
    ''' id alone, so a concluded or deleted order is updated as well. Returns True on success. On
    ''' failure it shows a message and returns that box's MsgBoxResult, which is nonzero and so also
    ''' reads as True in a Boolean test.
    ''' </summary>
    Function EncerrarOS(ByVal idOS As Integer, ByVal dataConclusao As Date, ByVal observacao As String)
        Try
            Dim cmd = New SqlCommand("", conn)
            cmd.CommandText = "UPDATE [dbo].[tb_agua_os] SET [dbo].[tb_agua_os].[concluido] = @dataConclusao, [dbo].[tb_agua_os].[conclusao] = @observacao, [dbo].[tb_agua_os].[usuario_conclusao] = @usuarioConclusao WHERE [dbo].[tb_agua_os].[id] = @idOS"
            cmd.Parameters.Add("@idOS", SqlDbType.Int).Value = idOS
            cmd.Parameters.Add("@dataConclusao", SqlDbType.DateTime).Value = dataConclusao
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar).Value = observacao
            cmd.Parameters.Add("@usuarioConclusao", SqlDbType.Int).Value = WkCodUsuario

            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If

            cmd.ExecuteNonQuery()
            cmd = Nothing
            conn.Close()

            Return True
        Catch ex As Exception
            Return MsgBox("Não foi possível encerrar a OS nº " & idOS & ". " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds the report query from three parts: a status filter, the same optional filters and
    ''' parameters as BuscaOS except the order number, and an ORDER BY taken from the checked boxes.
    ''' The status column tests concluido before dtexclusao, so an order that is both concluded and
    ''' deleted shows as Concluído. The ocorrencia, servico, requerente and inicioCobranca columns
    ''' are string concatenations and come out NULL when either part is NULL.
    ''' </summary>
    Function BuscaOSRelatorio(ByVal status As String, ByVal dataAbertura As String, ByVal servico As String, ByVal contribuinte As String, ByVal cadastro As String, ByVal chkAbertura As System.Windows.Forms.CheckBox, ByVal chkConclusao As System.Windows.Forms.CheckBox, ByVal chkExclusao As System.Windows.Forms.CheckBox, ByVal chkContribuinte As System.Windows.Forms.CheckBox, ByVal chkLigacao As System.Windows.Forms.CheckBox, ByVal chkOcorrencia As System.Windows.Forms.CheckBox, ByVal chkServico As System.Windows.Forms.CheckBox, ByVal chkStatus As System.Windows.Forms.CheckBox, ByVal chkOS As System.Windows.Forms.CheckBox)
        Try
            Dim dt As New DataTable
            Dim sql = "SELECT CASE WHEN [dbo].[tb_agua_os].[concluido] IS NOT NULL THEN 'Concluído' WHEN [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL THEN 'Excluído' ELSE 'Aberto' END AS status, [dbo].[tb_agua_os].[id], [dbo].[tb_agua_os].[data_hora_abertura], CAST ( [dbo].[tb_agua_os].[codigo_ocorrencia] AS VARCHAR ) + ' - ' + dbo.tb_anormalidade_agua.descricao AS ocorrencia, CAST ( [dbo].[tb_agua_os].[codigo_servico] AS VARCHAR ) + ' - ' + [dbo].[tb_tributos].[descricao] AS servico, CAST ( [dbo].[tb_agua_os].[contribuinte_requerente] AS VARCHAR ) + ' - ' + [dbo].[tb_contribuinte].[nome] AS contribuinte_requerente, [dbo].[tb_agua_os].[cadastro_ligacao], [dbo].[tb_agua_os].[valor_servico], [dbo].[tb_agua_os].[qtd_parcela], CAST ( [dbo].[tb_agua_os].[ano_inicio_cobranca] AS VARCHAR ) + '/' + CAST ( [dbo].[tb_agua_os].[mes_inicio_cobranca] AS VARCHAR ) AS inicioCobranca, [dbo].[tb_agua_os].[prioridade], [dbo].[tb_agua_os].[previsao_conclusao], [dbo].[tb_agua_os].[concluido], [dbo].[tb_agua_os].[dtexclusao] FROM [dbo].[tb_agua_os] LEFT JOIN [dbo].[tb_anormalidade_agua] ON [dbo].[tb_agua_os].[codigo_ocorrencia] = [dbo].[tb_anormalidade_agua].[codigo] LEFT JOIN [dbo].[tb_tributos] ON [dbo].[tb_agua_os].[codigo_servico] = [dbo].[tb_tributos].[tributo] AND [dbo].[tb_tributos].[sistema] = 1 AND [dbo].[tb_tributos].[exercicio] = YEAR ( [dbo].[tb_agua_os].[data_hora_abertura] ) LEFT JOIN [dbo].[tb_contribuinte] ON [dbo].[tb_agua_os].[contribuinte_requerente] = [dbo].[tb_contribuinte].[codigo] WHERE 1 = 1"

            ' Any status other than the three shown adds no condition, so orders of every status
            ' are returned.
            If status = "ABERTOS" Then
                sql = sql & " AND [dbo].[tb_agua_os].[dtexclusao] IS NULL AND [dbo].[tb_agua_os].[concluido] IS NULL"
            ElseIf status = "CONCLUÍDOS" Then
                sql = sql & " AND [dbo].[tb_agua_os].[concluido] IS NOT NULL"
            ElseIf status = "EXCLUÍDOS" Then
                sql = sql & " AND [dbo].[tb_agua_os].[dtexclusao] IS NOT NULL"
            End If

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

            ' ORDER BY keys always follow a fixed sequence, whatever order the boxes were ticked
            ' in: status (the CASE alias), id, opening, conclusion, deletion, service, occurrence,
            ' requerente, connection. virgula stays empty until the first key is added. For
            ' example, chkOS and chkServico give " ORDER BY [dbo].[tb_agua_os].[id],
            ' [dbo].[tb_agua_os].[codigo_servico]" with no leading comma. With no box checked, no
            ' ORDER BY is added and the row order is not fixed.
            If chkStatus.Checked = True Or chkOS.Checked = True Or chkAbertura.Checked = True Or chkConclusao.Checked = True Or chkExclusao.Checked = True Or chkContribuinte.Checked = True Or chkLigacao.Checked = True Or chkOcorrencia.Checked = True Or chkServico.Checked = True Then
                Dim virgula As String = ""
                sql = sql & " ORDER BY "

                If chkStatus.Checked = True Then
                    sql = sql & "status"
                    virgula = ", "
                End If

                If chkOS.Checked = True Then
                    sql = sql & virgula & "[dbo].[tb_agua_os].[id]"
                    virgula = ", "
                End If

                If chkAbertura.Checked = True Then
                    sql = sql & virgula & "[dbo].[tb_agua_os].[data_hora_abertura]"
                    virgula = ", "
                End If

                If chkConclusao.Checked = True Then
                    sql = sql & virgula & " [dbo].[tb_agua_os].[concluido]"
                    virgula = ", "
                End If

                If chkExclusao.Checked = True Then
                    sql = sql & virgula & " [dbo].[tb_agua_os].[dtexclusao]"
                    virgula = ", "
                End If

                If chkServico.Checked = True Then
                    sql = sql & virgula & " [dbo].[tb_agua_os].[codigo_servico]"
                    virgula = ", "
                End If

                If chkOcorrencia.Checked = True Then
                    sql = sql & virgula & " [dbo].[tb_agua_os].[codigo_ocorrencia]"
                    virgula = ", "
                End If

                If chkContribuinte.Checked = True Then
                    sql = sql & virgula & " [dbo].[tb_agua_os].[contribuinte_requerente]"
                    virgula = ", "
                End If

                If chkLigacao.Checked = True Then
                    sql = sql & virgula & " [dbo].[tb_agua_os].[cadastro_ligacao]"
                    virgula = ", "
                End If

            End If

            ' The same non-blank tests that added the clauses now add the parameters, so the two
            ' sequences must stay in step.
            Dim da As New SqlDataAdapter(sql, conn)

            If dataAbertura <> "" Then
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

            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ' On failure the message box is shown and Nothing is returned, so callers must check
            ' the result.
            MsgBox("Não foi possível trazer os registros. " & ex.Message)
            Return Nothing
        End Try
    End Function
End Class
