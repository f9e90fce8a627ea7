Imports Arrecadacao.CadSis
Imports System.Data.SqlClient

''' <summary>
''' Backs an installment-agreement cancellation form by loading its combo boxes, finding the
''' taxpayer behind a registration, listing the open agreements in the form's grid and undoing an
''' agreement in the database. Every method works on the form's default instance and on the one
''' shared CadSis.conn. Each opens that connection when it is closed and closes it again afterwards,
''' so calls stand alone and no transaction spans them. The update functions report their result as
''' a string: "" on success, or "Erro" when an exception was caught. atualizaseq must run before
''' atualizafinan, because its join needs the agreement-link columns that atualizafinan nulls. Once
''' atualizaParcelamento stamps an agreement, ConsultaDivida stops listing it.
''' </summary>
Public Class dbExclusao_Parcelamento
    ''' <summary>
    ''' Puts the form back to a blank state with today's date. Setting SelectedValue to -1 leaves
    ''' both combos with nothing selected, as long as no row has code -1.
    ''' </summary>
    Public Sub Limpar()
        FrmExclusao_Parcelamento.TxtDataExclusao.Value = Now
        FrmExclusao_Parcelamento.TxtContribuinte.Text = ""
        FrmExclusao_Parcelamento.CmbContribuinte.SelectedValue = -1
        FrmExclusao_Parcelamento.CmbSistema.SelectedValue = -1
        FrmExclusao_Parcelamento.TxtCadastro.Text = ""
        FrmExclusao_Parcelamento.GridItens.Rows.Clear()
    End Sub
    Public Sub AlimentaContribuinte()
        ' Any error is shown, and the combo keeps whatever data source it had before.
        Try
            ' Lists only taxpayers with no exclusion date, sorted by name. da.Fill opens and
            ' closes the shared connection itself when it is closed.
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExclusao_Parcelamento.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExclusao_Parcelamento.CmbContribuinte.DisplayMember = "nome"
            ' Binding codigo as the value makes SelectedValue return the taxpayer code that the
            ' lookups in this class take.
            FrmExclusao_Parcelamento.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    Public Sub AlimentaSistema()
        Try
            ' Builds display text such as "5 - " plus the description. In SQL Server, CAST to
            ' varchar(max) keeps the whole description.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmExclusao_Parcelamento.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExclusao_Parcelamento.CmbSistema.DisplayMember = "coluna12"
            FrmExclusao_Parcelamento.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Counts taxpayers with this code and returns "Erro" when the count is 0 and "" otherwise. The
    ''' function has no declared type, so the string comes back as Object. Example: code 15 with no
    ''' row gives count 0, which returns "Erro".
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer)
        ' The local command is named conn, so the shared connection has to be written as
        ' CadSis.conn throughout this method.
        Dim conn As New SqlCommand("", CadSis.conn)

        conn.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        conn.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim result As Integer = CInt(conn.ExecuteScalar)
        ' The connection is closed after the count even if it was already open on entry.
        CadSis.conn.Close()
        If result = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Returns the taxpayer code stored on a registration, or 0 when no row matches. Only the first
    ''' row is read, so the first matching row decides the result. Example: sistema 5, seqsistema
    ''' 1234 looks in tb_cadastro_financeiro and returns that row's contribuinte.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim contrib As Integer = 0
        Dim dss As New DataSet
        Dim ds As DataRow
        Dim da As SqlDataAdapter

        Dim sqlw As String = ""


        ' The IPTU lookup is limited to the working year WkExercicio, so a registration that
        ' exists only in other years returns 0.
        If sistema = 2 Then '- iptu
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)

            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            da = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)

            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        da.Fill(dss)
        If dss.Tables(0).Rows.Count > 0 Then
            ds = dss.Tables(0).Rows(0)
            contrib = CInt(ds("contribuinte").ToString)
        End If
        Return contrib
    End Function
    ''' <summary>
    ''' Fills GridItens with the agreements that have no exclusion date and match the taxpayer,
    ''' system and registration, oldest agreement first. sistema and cadastro arrive as text and are
    ''' converted to BigInt when the query runs. Non-numeric text makes the query throw, the error
    ''' is shown, and the grid stays empty.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As Integer, ByVal sistema As String, ByVal cadastro As String)
        Dim t_id As DataGridViewCell
        Dim t_dt_pacela As DataGridViewCell

        Dim t_vencimento As DataGridViewCell
        Dim t_qtdparcela As DataGridViewCell

        Dim t_cddivida As DataGridViewCell
        Dim t_cdsubdivida As DataGridViewCell
        Dim t_valor As DataGridViewCell
        Dim t_corr As DataGridViewCell

        Dim t_multa As DataGridViewCell
        Dim t_juros As DataGridViewCell
        Dim t_hono As DataGridViewCell
        Dim t_v_cor As DataGridViewCell


        ' The grid is cleared before the query, so a failed or empty query leaves it with no rows.
        FrmExclusao_Parcelamento.GridItens.Rows.Clear()
        Dim ds As New DataSet
        ' The data_exclusao filter hides agreements already stamped by atualizaParcelamento.
        Dim sqlw As String = "Select * from tb_parcelamento where data_exclusao is null and contribuinte = @contribuinte and sistema = @sistema and cadastro = @cadastro"
        sqlw = sqlw & " order by data_parcelamento"
        Try
            Dim da As New SqlClient.SqlDataAdapter(sqlw, CadSis.conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            ' Rows are built unbound and cells are added by position, so these twelve cells must
            ' stay in the same order as the grid's columns.
            For Each dr As DataRow In ds.Tables(0).Rows

                Dim Row As New DataGridViewRow

                t_id = New DataGridViewTextBoxCell
                ' The first cell holds the agreement id, the key that atualizaParcelamento and
                ' AtualizaVinculoAgua filter on.
                t_id.Value = dr("id").ToString
                Row.Cells.Add(t_id)

                t_dt_pacela = New DataGridViewTextBoxCell
                t_dt_pacela.Value = dr("data_parcelamento").ToString
                Row.Cells.Add(t_dt_pacela)

                t_vencimento = New DataGridViewTextBoxCell
                t_vencimento.Value = dr("vencimento").ToString
                Row.Cells.Add(t_vencimento)

                t_qtdparcela = New DataGridViewTextBoxCell
                t_qtdparcela.Value = dr("qtd_parcela").ToString
                Row.Cells.Add(t_qtdparcela)

                t_cddivida = New DataGridViewTextBoxCell
                ' These are the agreement's own debt and sub-debt codes, which atualizaseq and
                ' atualizafinan match against cddivida_parc and cdsubdivida_parc.
                t_cddivida.Value = dr("cddivida_parc").ToString
                Row.Cells.Add(t_cddivida)

                t_cdsubdivida = New DataGridViewTextBoxCell
                t_cdsubdivida.Value = dr("cdsubdivida_parc").ToString
                Row.Cells.Add(t_cdsubdivida)

                t_valor = New DataGridViewTextBoxCell
                t_valor.Value = dr("valor").ToString
                Row.Cells.Add(t_valor)

                t_corr = New DataGridViewTextBoxCell
                t_corr.Value = dr("correcao").ToString
                Row.Cells.Add(t_corr)

                t_multa = New DataGridViewTextBoxCell
                t_multa.Value = dr("multa").ToString
                Row.Cells.Add(t_multa)

                t_juros = New DataGridViewTextBoxCell
                t_juros.Value = dr("juros").ToString
                Row.Cells.Add(t_juros)

                t_hono = New DataGridViewTextBoxCell
                t_hono.Value = dr("honorario").ToString
                Row.Cells.Add(t_hono)

                t_v_cor = New DataGridViewTextBoxCell
                t_v_cor.Value = dr("valor_corrigido").ToString
                Row.Cells.Add(t_v_cor)

                FrmExclusao_Parcelamento.GridItens.Rows.Add(Row)
                Row = Nothing
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Returns how many financial entries for this exact taxpayer, system, registration, debt and
    ''' sub-debt have a payment date. Any value above 0 means something is paid. Example: three
    ''' installments with one paid returns 1.
    ''' </summary>
    Public Function VerificaPagamento(ByVal contribuinte As Integer, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)
        Dim conn As New SqlCommand("", CadSis.conn)

        conn.CommandText = "select count(*) from tb_cadastro_financeiro where contribuinte = " & contribuinte & " and sistema = " & sistema & " and seqsistema = " & seqsistema & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida & " and not pagamento is null"
        conn.Connection = CadSis.conn
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        Dim result As Integer = CInt(conn.ExecuteScalar)
        CadSis.conn.Close()
        Return result
    End Function
    ''' <summary>
    ''' Reverses the agreement on the installment detail table in two steps. It first clears
    ''' pagamento on the seq rows joined to the debts that the agreement absorbed, then deletes the
    ''' seq rows filed under the agreement's own system, registration and debt codes.
    ''' </summary>
    Public Function atualizaseq(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_parcelamento As Date, ByVal id_parcelamento As Double)

        Dim sqlw As String = ""
        Dim conn As New SqlCommand("", CadSis.conn)
        Try

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If


            conn.Connection = CadSis.conn
            ' For system 100 the absorbed debts are found through tb_parcelamento_det by the
            ' agreement id, matching on year, month, installment and debt codes. No date parameter
            ' is used in this case.
            If sistema = 100 Then
                sqlw = "update tb_cadastro_financeiro_seq set pagamento = null" &
                         " from tb_cadastro_financeiro_seq as seq" &
                         " inner join tb_parcelamento_det as finan on" &
                         " seq.sistema = finan.sistema and seq.seqsistema = finan.cadastro and" &
                         " seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela" &
                         " and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida and finan.id = " & id_parcelamento
            Else
                ' Debt 99/99 finds the absorbed debts by nrparcelamento equal to seqsistema
                ' instead of by system and registration. The agreement codes and date still have
                ' to match.
                If cddivida = 99 And cdsubdivida = 99 Then
                    sqlw = "update tb_cadastro_financeiro_seq set pagamento = null" &
                         " from tb_cadastro_financeiro_seq as seq" &
                         " inner join tb_cadastro_financeiro as finan on" &
                         " seq.sistema = finan.sistema and seq.seqsistema = finan.seqsistema and" &
                         " seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela" &
                         " and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida" &
                         " where finan.nrparcelamento = " & seqsistema &
                         " and finan.cddivida_parc = " & cddivida &
                         " and finan.cdsubdivida_parc = " & cdsubdivida &
                         " and finan.data_parcelamento=@data_parcelamento"
                Else
                    ' All filters in this case sit in the join condition rather than a WHERE
                    ' clause. For an inner join this gives the same rows.
                    sqlw = "update tb_cadastro_financeiro_seq set pagamento = null" &
                         " from tb_cadastro_financeiro_seq as seq" &
                         " inner join tb_cadastro_financeiro as finan on" &
                         " seq.sistema = finan.sistema and seq.seqsistema = finan.seqsistema and" &
                         " seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela" &
                         " and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida" &
                         " and finan.sistema = " & sistema &
                         " and finan.seqsistema = " & seqsistema &
                         " and finan.cddivida_parc = " & cddivida &
                         " and finan.cdsubdivida_parc = " & cdsubdivida &
                         " and finan.data_parcelamento=@data_parcelamento"
                End If
            End If
            conn.CommandText = sqlw
            ' Only the two non-100 statements contain @data_parcelamento, so the parameter is
            ' added only for them.
            If sistema <> 100 Then
                conn.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            End If

            conn.ExecuteNonQuery()

            ' Example: sistema 3, seqsistema 500, debt 99/99 deletes every seq row under
            ' 3/500/99/99, which are the agreement's own installments.
            conn.CommandText = "delete from tb_cadastro_financeiro_seq where sistema = " & sistema & " and seqsistema = " & seqsistema & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida

            conn.ExecuteNonQuery()
            ' "" is returned only after both statements succeed. If the delete fails, the cleared
            ' payments stay cleared, because nothing wraps the two statements.
            CadSis.conn.Close()
            Return ""

        Catch ex As Exception
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Does on tb_cadastro_financeiro what atualizaseq does on the seq table, with the same three
    ''' cases. Besides clearing pagamento, it nulls data_parcelamento, cddivida_parc and
    ''' cdsubdivida_parc, so the absorbed debts stand open again and no longer point to the
    ''' agreement. It then deletes the agreement's own rows.
    ''' </summary>
    Public Function atualizafinan(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal data_parcelamento As Date, ByVal id_parcelamento As Double)

        Dim sqlw As String = ""
        Dim conn As New SqlCommand("", CadSis.conn)
        Try

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If


            conn.Connection = CadSis.conn

            If sistema = 100 Then
                ' Here the alias seq names tb_cadastro_financeiro, the table being updated, and
                ' finan names the agreement detail table.
                sqlw = "update tb_cadastro_financeiro set pagamento = null" &
                         ",data_parcelamento = null,cddivida_parc=null,cdsubdivida_parc=null" &
                         " from tb_cadastro_financeiro as seq" &
                         " inner join tb_parcelamento_det as finan on" &
                         " seq.sistema = finan.sistema and seq.seqsistema = finan.cadastro and" &
                         " seq.ano = finan.ano and seq.mes = finan.mes and seq.parcela = finan.parcela" &
                         " and seq.cddivida = finan.cddivida and seq.cdsubdivida = finan.cdsubdivida and finan.id = " & id_parcelamento
            Else
                If cddivida = 99 And cdsubdivida = 99 Then
                    sqlw = "update tb_cadastro_financeiro set pagamento = null" &
                           ",data_parcelamento = null,cddivida_parc=null,cdsubdivida_parc=null" &
                           " where nrparcelamento = " & seqsistema &
                           " and cddivida_parc = " & cddivida &
                           " and cdsubdivida_parc = " & cdsubdivida &
                           " and data_parcelamento=@data_parcelamento"
                Else
                    sqlw = "update tb_cadastro_financeiro set pagamento = null" &
                           ",data_parcelamento = null,cddivida_parc=null,cdsubdivida_parc=null" &
                           " where sistema = " & sistema &
                           " and seqsistema = " & seqsistema &
                           " and cddivida_parc = " & cddivida &
                           " and cdsubdivida_parc = " & cdsubdivida &
                           " and data_parcelamento=@data_parcelamento"
                End If
            End If
            conn.CommandText = sqlw
            ' The date parameter is added in every case; the system 100 statement simply does not
            ' reference it.
            conn.Parameters.Add("@data_parcelamento", SqlDbType.Date).Value = data_parcelamento
            conn.ExecuteNonQuery()

            ' The delete keys on the agreement's own codes, not on the cleared link columns. The
            ' rows it removes are therefore the agreement's installments, not the debts just
            ' reopened.
            conn.CommandText = "delete from tb_cadastro_financeiro where sistema = " & sistema & " and seqsistema = " & seqsistema & " and cddivida = " & cddivida & " and cdsubdivida = " & cdsubdivida
            conn.ExecuteNonQuery()
            CadSis.conn.Close()
            Return ""

        Catch ex As Exception
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Stamps the agreement row with the exclusion date and the logged-in user WkCodUsuario. An id
    ''' with no row still returns "".
    ''' </summary>
    Public Function atualizaParcelamento(ByVal id As Integer, ByVal data_exclusao As Date)

        Dim conn As New SqlCommand("", CadSis.conn)
        Try

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If


            conn.Connection = CadSis.conn
            conn.CommandText = "update tb_parcelamento set data_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao where id = " & id
            conn.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            conn.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            conn.ExecuteNonQuery()

            CadSis.conn.Close()
            Return ""

        Catch ex As Exception
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Stamps the date and user on every water-service link whose id_parcelamento equals the
    ''' agreement id. With zero links nothing changes and "" is still returned.
    ''' </summary>
    Public Function AtualizaVinculoAgua(ByVal id As Integer, ByVal data_exclusao As Date)

        Dim conn As New SqlCommand("", CadSis.conn)
        Try

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If

            conn.Connection = CadSis.conn
            conn.CommandText = "update tb_agua_vinculo_parcelamento set dt_exclusao = @data_exclusao,usuario_exclusao = @usuario_exclusao where id_parcelamento = " & id
            conn.Parameters.Add("@data_exclusao", SqlDbType.Date).Value = data_exclusao
            conn.Parameters.Add("@usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario
            conn.ExecuteNonQuery()

            CadSis.conn.Close()
            Return ""

        Catch ex As Exception
            CadSis.conn.Close()
            Return "Erro"
        End Try
    End Function
End Class
