' Resets a recorded payment on tb_cadastro_financeiro from the FrmExclusao_Baixa form. It loads
' the two combo lists and fills the form from a paid record found by nossonumero. It lists the
' paid records of the WkExercicio year in GridItens and reverses one chosen record. Every method
' reads and writes the form's controls directly and shares the connection conn, and the list
' loaders must run before a SelectedValue assignment can find an item. Reversal copies the record
' into tb_extorno_baixa and clears it and related rows in one transaction, then, for parcela 0,
' clears pagamento on higher parcelas in separate statements.
Imports System.Data.SqlClient

Public Class dbExclusao_Baixa

    ''' <summary>
    ''' Resets every input that the search and reversal read from the form; the combos get -1, which
    ''' selects an item only if some codigo equals -1.
    ''' </summary>
    Public Sub Limpar()

        FrmExclusao_Baixa.TxtDataExclusao.Value = Now
        FrmExclusao_Baixa.CmbContribuinte.SelectedValue = -1
        FrmExclusao_Baixa.CmbSistema.SelectedValue = -1
        FrmExclusao_Baixa.TxtCadastro.Text = ""
        FrmExclusao_Baixa.TxtAno.Text = ""
        FrmExclusao_Baixa.TxtMes.Text = ""
        FrmExclusao_Baixa.TxtParcela.Text = ""
        FrmExclusao_Baixa.TxtCodDivida.Text = ""
        FrmExclusao_Baixa.TxtCodSubDivida.Text = ""
        FrmExclusao_Baixa.GridItens.Rows.Clear()

    End Sub
    ''' <summary>
    ''' Looks up a paid record (pagamento not null) by nossonumero and copies its key columns into
    ''' the form, using only the first matching row. Returns "" on success and "Erro" on any
    ''' exception, including no match, because Rows(0) then throws before any control changes.
    ''' </summary>
    Public Function BuscaNossoNumero(nossonumero As Integer)
        Dim dr As DataRow
        Dim ds As DataSet
        Dim da As SqlDataAdapter

        Try

            ds = New DataSet

            da = New SqlDataAdapter("Select * from tb_cadastro_financeiro where nossonumero = @nossonumero and not pagamento is null", conn)
            da.SelectCommand.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            da.Fill(ds)

            dr = ds.Tables(0).Rows(0)

            ' Each column is copied only when it is not null, so a null column leaves the
            ' control's previous content in place; running Limpar first keeps two records from
            ' mixing.
            If Not IsDBNull(dr("sistema")) Then
                FrmExclusao_Baixa.CmbSistema.SelectedValue = dr("sistema").ToString
            End If
            If Not IsDBNull(dr("seqsistema")) Then
                FrmExclusao_Baixa.TxtCadastro.Text = dr("seqsistema").ToString
            End If
            If Not IsDBNull(dr("ano")) Then
                FrmExclusao_Baixa.TxtAno.Text = dr("ano").ToString
            End If
            If Not IsDBNull(dr("mes")) Then
                FrmExclusao_Baixa.TxtMes.Text = dr("mes").ToString
            End If
            If Not IsDBNull(dr("parcela")) Then
                FrmExclusao_Baixa.TxtParcela.Text = dr("parcela").ToString
            End If
            If Not IsDBNull(dr("cddivida")) Then
                FrmExclusao_Baixa.TxtCodDivida.Text = dr("cddivida").ToString
            End If
            If Not IsDBNull(dr("cdsubdivida")) Then
                FrmExclusao_Baixa.TxtCodSubDivida.Text = dr("cdsubdivida").ToString
            End If
            If Not IsDBNull(dr("contribuinte")) Then
                ' The combo finds an item only if this contribuinte is in the list
                ' AlimentaContribuinte loaded, which leaves out rows with dt_exclusao set.
                FrmExclusao_Baixa.CmbContribuinte.SelectedValue = dr("contribuinte")
            End If
            Return ""

        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Binds CmbSistema to tb_sistemas ordered by codigo. Any failure is swallowed and leaves the
    ''' combo as it was. codigo becomes the ValueMember that the SelectedValue assignments in Limpar
    ''' and BuscaNossoNumero match against.
    ''' </summary>
    Public Sub AlimentaSistema()
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Try
            ' The display text joins code and description, e.g. "3 - " followed by the
            ' whole description (cast to varchar(max)).
            da = New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            ds = New DataSet
            da.Fill(ds)
            FrmExclusao_Baixa.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmExclusao_Baixa.CmbSistema.DisplayMember = "coluna12"
            FrmExclusao_Baixa.CmbSistema.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lists only contribuintes whose dt_exclusao is null, sorted by nome, with codigo as the
    ''' value. Errors are swallowed as in AlimentaSistema.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Try
            da = New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            ds = New DataSet
            da.Fill(ds)
            FrmExclusao_Baixa.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmExclusao_Baixa.CmbContribuinte.DisplayMember = "nome"
            FrmExclusao_Baixa.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lists paid, non-cancelled records whose payment year equals WkExercicio, narrowed by every
    ''' filter argument that is not an empty string, and rebuilds GridItens from them.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal ano As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String)

        Dim da As SqlDataAdapter
        Dim rw As DataGridViewRow
        Dim ds As DataSet

        ds = New DataSet

        ' These base conditions always apply; each nonblank argument below appends one more AND
        ' clause.
        Dim sql As String = "Select contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,valor_pago,pagamento from tb_cadastro_financeiro where year(pagamento) = @exercicio and data_cancelamento is null and not valor_pago is null"

        ' Each If in this block must mirror the matching If in the parameter block below, since a
        ' clause without its parameter makes the query fail. For example, with only sistema "3"
        ' and mes "7", the text ends with "and sistema = @sistema and mes = @mes" and three
        ' parameters are sent, @exercicio included.
        If contribuinte <> "" Then
            sql = sql & " and contribuinte = @contribuinte"
        End If

        If sistema <> "" Then
            sql = sql & " and sistema = @sistema"
        End If

        If cadastro <> "" Then
            sql = sql & " and seqsistema = @cadastro"
        End If

        If ano <> "" Then
            sql = sql & " and ano = @ano"
        End If

        If mes <> "" Then
            sql = sql & " and mes = @mes"
        End If
        If parcela <> "" Then
            sql = sql & " and parcela = @parcela"
        End If
        If coddivida <> "" Then
            sql = sql & " and cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            sql = sql & " and cdsubdivida = @codsubdivida"
        End If

        ' The filters arrive as text and are converted to Int or BigInt by the parameters.
        ' Non-numeric input fails inside this Try; the failure is shown and the grid emptied.
        Try

            da = New SqlDataAdapter(sql, conn)
            ' @exercicio is always added because the base text always references it.
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio

            If contribuinte <> "" Then
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If

            If sistema <> "" Then
                da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            End If

            If cadastro <> "" Then
                ' cadastro is the only filter typed BigInt, the same type GravarExtornoBaixa uses
                ' for seqsistema.
                da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            End If

            If ano <> "" Then
                da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            End If

            If mes <> "" Then
                da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            End If

            If parcela <> "" Then
                da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            End If

            If coddivida <> "" Then
                da.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
            End If

            If codsubdivida <> "" Then
                da.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
            End If

            da.Fill(ds)

            ' The grid is cleared here after a successful Fill; a failed search clears it in the
            ' catch.
            FrmExclusao_Baixa.GridItens.Rows.Clear()

            ' Each row gets twelve text cells in the order of the SELECT list, so the grid's
            ' columns must follow that order. Null columns become empty text, and dates and
            ' amounts take the current culture's ToString format.
            For Each rs As DataRow In ds.Tables(0).Rows
                rw = New DataGridViewRow
                Dim contribuinte_c As New DataGridViewTextBoxCell
                contribuinte_c.Value = rs("contribuinte").ToString
                rw.Cells.Add(contribuinte_c)

                Dim sistema_c As New DataGridViewTextBoxCell
                sistema_c.Value = rs("sistema").ToString
                rw.Cells.Add(sistema_c)

                Dim seqsistema_c As New DataGridViewTextBoxCell
                seqsistema_c.Value = rs("seqsistema").ToString
                rw.Cells.Add(seqsistema_c)

                Dim ano_c As New DataGridViewTextBoxCell
                ano_c.Value = rs("ano").ToString
                rw.Cells.Add(ano_c)

                Dim mes_c As New DataGridViewTextBoxCell
                mes_c.Value = rs("mes").ToString
                rw.Cells.Add(mes_c)

                Dim parcela_c As New DataGridViewTextBoxCell
                parcela_c.Value = rs("parcela").ToString
                rw.Cells.Add(parcela_c)

                Dim cddivida_c As New DataGridViewTextBoxCell
                cddivida_c.Value = rs("cddivida").ToString
                rw.Cells.Add(cddivida_c)

                Dim cdsubdivida_c As New DataGridViewTextBoxCell
                cdsubdivida_c.Value = rs("cdsubdivida").ToString
                rw.Cells.Add(cdsubdivida_c)

                Dim valor_c As New DataGridViewTextBoxCell
                valor_c.Value = rs("valor").ToString
                rw.Cells.Add(valor_c)

                Dim vencimento_c As New DataGridViewTextBoxCell
                vencimento_c.Value = rs("vencimento").ToString
                rw.Cells.Add(vencimento_c)


                Dim valor_pago_c As New DataGridViewTextBoxCell
                valor_pago_c.Value = rs("valor_pago").ToString
                rw.Cells.Add(valor_pago_c)

                Dim pagamento_c As New DataGridViewTextBoxCell
                pagamento_c.Value = rs("pagamento").ToString
                rw.Cells.Add(pagamento_c)

                FrmExclusao_Baixa.GridItens.Rows.Add(rw)
                rw = Nothing

            Next

        Catch ex As Exception
            FrmExclusao_Baixa.GridItens.Rows.Clear()
            ' The error is only shown to the user; the caller gets no result that signals the
            ' failure.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses one payment identified by the eight key values: it copies the stored row into
    ''' tb_extorno_baixa with dt_exclusao and WkCodUsuario, clears its payment columns, clears the
    ''' matching tb_cadastro_financeiro_seq row and deletes pending tb_controle_debito_credito rows.
    ''' Returns "" on success, GravaPagamentoParcelas's result when parcela is 0, and "Erro" after
    ''' showing the message on any failure.
    ''' </summary>
    Public Function GravarExtornoBaixa(ByVal contribuinte As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer, ByVal dt_exclusao As Date)

        Try
            Dim wk_retorno As String = ""
            Dim ds As DataSet
            ds = New DataSet
            Dim cmd As New SqlCommand("", conn)
            Dim da As SqlDataAdapter

            ' The row is read before the transaction starts and before the update below nulls its
            ' payment columns, so the copy keeps the values as they were paid. contribuinte and
            ' seqsistema arrive as Double and are converted to BigInt by the parameters.
            da = New SqlDataAdapter("Select * from tb_cadastro_financeiro where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            da.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            da.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            da.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            da.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            da.Fill(ds)

            Dim dr As DataRow
            ' No matching row makes Rows(0) throw here, so the catch returns "Erro" before
            ' anything is written.
            dr = ds.Tables(0).Rows(0)

            cmd.CommandText = "insert into tb_extorno_baixa (contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,valor_pago,vencimento,pagamento,id_banco_baixa,id_usuario_baixa,tipo_baixa,dt_exclusao,id_usuario_exclusao) values (@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@valor_pago,@vencimento,@pagamento,@id_banco_baixa,@id_usuario_baixa,@tipo_baixa,@dt_exclusao,@id_usuario_exclusao)"

            ' The copy takes its values from the stored row, not from the arguments; the ToString
            ' text is converted back by each parameter's SqlDbType.
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = dr("contribuinte").ToString
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = dr("sistema").ToString
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = dr("seqsistema").ToString
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = dr("ano").ToString
            cmd.Parameters.Add("@mes", SqlDbType.Int).Value = dr("mes").ToString
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = dr("parcela").ToString
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = dr("cddivida").ToString
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = dr("cdsubdivida").ToString
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = dr("valor")
            cmd.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = dr("valor_pago").ToString
            cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = dr("vencimento")
            cmd.Parameters.Add("@pagamento", SqlDbType.Date).Value = dr("pagamento").ToString
            ' A null id_banco_baixa, id_usuario_baixa or tipo_baixa is stored as 0 in the copy,
            ' while valor and vencimento pass the raw value, so a null there stays NULL.
            cmd.Parameters.Add("@id_banco_baixa", SqlDbType.Int).Value = If(IsDBNull(dr("id_banco_baixa")), 0, dr("id_banco_baixa"))

            If Not IsDBNull(dr("id_usuario_baixa")) Then
                cmd.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = dr("id_usuario_baixa").ToString
            Else
                cmd.Parameters.Add("@id_usuario_baixa", SqlDbType.Int).Value = 0
            End If

            If Not IsDBNull(dr("tipo_baixa")) Then
                cmd.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = dr("tipo_baixa").ToString
            Else
                cmd.Parameters.Add("@tipo_baixa", SqlDbType.Int).Value = 0
            End If

            cmd.Parameters.Add("@dt_exclusao", SqlDbType.Date).Value = dt_exclusao
            ' The user recorded for the exclusion is WkCodUsuario; the copied id_usuario_baixa
            ' keeps the user of the original payment.
            cmd.Parameters.Add("@id_usuario_exclusao", SqlDbType.Int).Value = WkCodUsuario

            cmd.Connection = conn
            ' These statements run on the shared connection in one transaction. If a later
            ' statement fails, closing the connection in the catch rolls them all back.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim tr As SqlTransaction = conn.BeginTransaction()
            cmd.Transaction = tr
            cmd.ExecuteNonQuery()

            Dim cmd1 As New SqlCommand("", conn)

            ' Nulls every payment column on the original row, matched by the full key. Afterwards
            ' ConsultaDivida (valor_pago not null) and BuscaNossoNumero (pagamento not null) no
            ' longer find it.
            cmd1.CommandText = "update tb_cadastro_financeiro set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null,id_banco_baixa = null,id_usuario_baixa = null,hora_baixa = null,data_credito = null,tipo_baixa = null,codigo_movimento = null,valor_sugerido = null where contribuinte=@contribuinte and sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"

            cmd1.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd1.Connection = conn
            cmd1.Transaction = tr
            cmd1.ExecuteNonQuery()

            Dim cmd5 As New SqlCommand("", conn)

            ' Matches without contribuinte and only on rows with data_cancelamento null; when no
            ' row matches, nothing changes and no error is raised.
            cmd5.CommandText = "update tb_cadastro_financeiro_seq set valor_pago = null,valor_desconto = null,valor_juros = null,valor_multa = null,valor_correcao = null,valor_outros = null,pagamento = null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and mes=@mes and parcela=@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null"

            cmd5.Parameters.Add("@contribuinte", SqlDbType.BigInt).Value = contribuinte
            cmd5.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd5.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd5.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd5.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd5.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd5.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd5.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd5.Connection = conn
            cmd5.Transaction = tr
            cmd5.ExecuteNonQuery()

            Dim cmd4 As New SqlCommand("", conn)
            ' Only entries with ano_lancado null are deleted; rows that already carry ano_lancado
            ' remain after the reversal.
            cmd4.CommandText = "delete from tb_controle_debito_credito WHERE sistema = @sistema and seqsistema = @seqsistema and ano= @ano and mes = @mes and parcela = @parcela and cddivida = @cddivida and cdsubdivida = @cdsubdivida and ano_lancado is null"
            cmd4.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd4.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd4.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd4.Parameters.Add("@mes", SqlDbType.Int).Value = mes
            cmd4.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd4.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd4.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            cmd4.Connection = conn
            cmd4.Transaction = tr
            cmd4.ExecuteNonQuery()
            ' Commit makes the insert, both updates and the delete visible together.
            tr.Commit()

            ' The connection is closed here because GravaPagamentoParcelas opens and closes it
            ' itself.
            conn.Close()

            ' Only parcela 0 triggers the extra clearing of higher parcelas with the same key.
            If parcela = 0 Then
                ' Its result becomes this method's return value. The delete above has already run
                ' when it returns "Erro".
                wk_retorno = GravaPagamentoParcelas(sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida)
            End If


            Return wk_retorno


        Catch ex As Exception
            conn.Close()
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Clears pagamento on every parcela greater than the given one, in tb_cadastro_financeiro_seq
    ''' and tb_cadastro_financeiro, matching sistema, seqsistema, ano, cddivida and cdsubdivida but
    ''' not mes or contribuinte. With parcela 0, parcelas 1, 2, 3 and so on lose their pagamento
    ''' whatever their mes, while parcela 0 itself is untouched. The mes argument is accepted but
    ''' not used.
    ''' </summary>
    Public Function GravaPagamentoParcelas(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)

        Try

            Dim cmd As New SqlCommand("", conn)
            cmd.CommandText = "update tb_cadastro_financeiro_seq set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
            ' Each update opens and closes conn on its own with no transaction, so if the second
            ' one fails the first stays applied and the function returns "Erro".
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing
            Dim cmd1 As New SqlCommand("", conn)
            ' Only pagamento is cleared here, not the full column reset GravarExtornoBaixa applies
            ' to the row it reverses.
            cmd1.CommandText = "update tb_cadastro_financeiro set pagamento=null where sistema=@sistema and seqsistema=@seqsistema and ano=@ano and parcela>@parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida"
            cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
            cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd1.ExecuteNonQuery()
            conn.Close()
            cmd = Nothing

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

End Class
