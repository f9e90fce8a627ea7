''' <summary>
''' Splits chosen taxes out of a taxpayer's open installments for one year, driving the
''' FrmDesmembramentoTributos form through the shared connection conn. AlimentaSistema fills the
''' system combo, and BuscaContribuinteCadastro and BuscaNomeContribuinte resolve the taxpayer.
''' AlimentaTributos then lists each open tax with its summed value, and SomarValor keeps the three
''' totals in step with the check boxes. BuscaTributosDesmembrar runs executadesmembramento for
''' every checked tax, moving its per-installment values into new installment rows.
''' GravarDesmembramento logs the totals with the user and time. Every database method opens conn
''' only if it is closed and closes it after its statement.
''' </summary>
Public Class dbDesmembramentoTributos

    Public Sub limpar()

        ' Setting SelectedValue to -1 leaves the combo with no system chosen; the totals reset to
        ' "0,00", the same comma-decimal form that SomarValor writes.
        FrmDesmembramentoTributos.CmbSistema.SelectedValue = -1
        FrmDesmembramentoTributos.TxtCadastro.Text = ""
        FrmDesmembramentoTributos.TxtAno.Text = ""
        FrmDesmembramentoTributos.TxtNomeContribuinte.Text = ""
        FrmDesmembramentoTributos.TxtValorFinal.Text = "0,00"
        FrmDesmembramentoTributos.TxtValorSelecionado.Text = "0,00"
        FrmDesmembramentoTributos.TxtValorTotal.Text = "0,00"

        FrmDesmembramentoTributos.DataGridDetalhes.Rows.Clear()
        ' Button3 is enabled again so a new split can be started after the form is cleared.
        FrmDesmembramentoTributos.Button3.Enabled = True


    End Sub

    Public Sub AlimentaSistema()

        Try
            ' Each item shows "codigo - descricao" but binds codigo as its value; CAST to
            ' varchar(max) keeps the whole description.
            Dim daSistemas As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)

            Dim dtSistemas As New DataSet
            daSistemas.Fill(dtSistemas)

            ' Binding the DefaultView replaces any previous list, so calling this again reloads
            ' the combo rather than appending to it.
            FrmDesmembramentoTributos.CmbSistema.DataSource = dtSistemas.Tables(0).DefaultView
            FrmDesmembramentoTributos.CmbSistema.DisplayMember = "coluna12"
            FrmDesmembramentoTributos.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)

        Dim contrib As Integer = 0
        Dim dtContCadastro As New DataSet
        Dim dtLinha As DataRow

        Dim daCadFinanceiro As SqlClient.SqlDataAdapter
        Dim WcontribuinteNome As String = ""

        ' System 2 resolves the taxpayer from tb_cadastro_iptu for the global exercise
        ' WkExercicio; every other system uses tb_cadastro_financeiro keyed by sistema and
        ' seqsistema.
        If sistema = 2 Then
            daCadFinanceiro = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            daCadFinanceiro.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            daCadFinanceiro.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
        Else
            daCadFinanceiro = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            daCadFinanceiro.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daCadFinanceiro.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End If

        daCadFinanceiro.Fill(dtContCadastro)
        ' With no matching row the function returns 0. Otherwise the first row's contribuinte text
        ' is converted to Integer on assignment.
        If dtContCadastro.Tables(0).Rows.Count > 0 Then
            dtLinha = dtContCadastro.Tables(0).Rows(0)
            contrib = dtLinha("contribuinte").ToString
        End If

        Return contrib

    End Function

    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try


            Dim WcontribuinteNome As String = ""
            Dim dtContCadastro As New DataSet
            Dim daCadFinanceiro As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            daCadFinanceiro.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            daCadFinanceiro.Fill(dtContCadastro)
            ' Rows(0) throws when the code does not exist, and the Catch then returns "Erro"
            ' instead of a name. A NULL nome returns an empty string.
            Dim dtLinha As DataRow = dtContCadastro.Tables(0).Rows(0)

            If Not IsDBNull(dtLinha("nome")) Then
                WcontribuinteNome = dtLinha("nome").ToString
            End If

            Return WcontribuinteNome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function


    Public Sub AlimentaTributos(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer)

        Dim cbSelecao As DataGridViewCheckBoxCell


        Dim Ctributo As DataGridViewCell
        Dim Cdescricao As DataGridViewCell
        Dim Cvalor As DataGridViewCell

        Dim dtBusca As New DataSet

        ' The grid of FrmConsulta_Valores is cleared as well as this form's own grid.
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()

        ' The query lists only open installments: parcela <> 0, cddivida and cdsubdivida at 0, and
        ' no payment. It sums them per tax, so a tax billed in 10 unpaid installments of 12,00
        ' appears once with 120,00.
        Dim daBusca As New SqlClient.SqlDataAdapter("Select tributo,sum(valor) from tb_cadastro_financeiro_seq " & _
        " where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and parcela <> 0 and cddivida=0 and cdsubdivida=0 and pagamento is null group by tributo", conn)
        daBusca.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        daBusca.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        daBusca.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        daBusca.Fill(dtBusca)


        FrmDesmembramentoTributos.DataGridDetalhes.Rows.Clear()
        
        For Each Dlinha As DataRow In dtBusca.Tables(0).Rows

            Dim campoLinha As New DataGridViewRow

            ' Column order matters to later code. Cells(0) is the check box, Cells(1) the tax
            ' code, Cells(2) the description and Cells(3) the summed value, read by SomarValor and
            ' BuscaTributosDesmembrar.
            cbSelecao = New DataGridViewCheckBoxCell
            cbSelecao.Value = False
            campoLinha.Cells.Add(cbSelecao)


            Ctributo = New DataGridViewTextBoxCell
            Ctributo.Value = Dlinha("tributo").ToString
            campoLinha.Cells.Add(Ctributo)

            Cdescricao = New DataGridViewTextBoxCell
            ' The description is looked up for WkExercicio, not for the ano being listed. Each row
            ' makes its own round trip through BuscaTributo.
            Cdescricao.Value = BuscaTributo(WkExercicio, sistema, Dlinha("tributo").ToString)
            campoLinha.Cells.Add(Cdescricao)

            Cvalor = New DataGridViewTextBoxCell
            Cvalor.Value = Dlinha(1).ToString
            campoLinha.Cells.Add(Cvalor)

            FrmDesmembramentoTributos.DataGridDetalhes.Rows.Add(campoLinha)
            campoLinha = Nothing
        Next

        ' Totals are recalculated once the grid is filled. Every box starts unchecked, so the
        ' selected total is 0,00 and the final total equals the whole.
        SomarValor()

    End Sub

    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)

        Dim tributodescricao As New SqlClient.SqlCommand("", conn)
        tributodescricao.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        tributodescricao.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        tributodescricao.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        tributodescricao.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        tributodescricao.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        ' ExecuteScalar returns the first column of the first row, so a missing tax description
        ' gives Nothing.
        Dim retorno As String = tributodescricao.ExecuteScalar()
        conn.Close()
        Return retorno

    End Function

    Public Sub SomarValor()


        Dim Wtotal As Decimal = 0
        Dim Wsomar As Decimal = 0

        For Each row As DataGridViewRow In FrmDesmembramentoTributos.DataGridDetalhes.Rows
            ' The check box and value cells are compared and summed through implicit conversion.
            ' Because the value text comes from the database decimal, its parsing depends on the
            ' current culture.
            If row.Cells(0).Value = True Then
                Wsomar = Wsomar + row.Cells(3).Value
            End If
            Wtotal = Wtotal + row.Cells(3).Value
        Next

        ' Example: rows of 100,00 (checked) and 50,00 (unchecked) give selected 100,00, total
        ' 150,00 and final 50,00, the amount left in the original installments.
        FrmDesmembramentoTributos.TxtValorSelecionado.Text = FormatNumber(Wsomar, 2)
        FrmDesmembramentoTributos.TxtValorTotal.Text = FormatNumber(Wtotal, 2)
        FrmDesmembramentoTributos.TxtValorFinal.Text = FormatNumber(Wtotal - Wsomar, 2)


    End Sub

    Public Function BuscaTributosDesmembrar(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer)

        Dim Retorno As String

        Try

            Dim Wtributo As Integer = 0

            Retorno = ""

            For Each row As DataGridViewRow In FrmDesmembramentoTributos.DataGridDetalhes.Rows

                ' Only checked rows are split. Each one converts the tax code text in Cells(1) to
                ' Integer and runs its own split.
                If row.Cells(0).Value = True Then

                    Wtributo = row.Cells(1).Value

                    ' Retorno becomes "Erro" once any checked tax fails. With nothing checked
                    ' or no failure it stays empty.
                    If executadesmembramento(sistema, seqsistema, exercicio, Wtributo) <> "" Then Retorno = "Erro"

                End If

            Next

            Return Retorno


            'Desmembramos a quantidade de parcelas do tributo do financeiro por nova subdivida
        Catch ex As Exception
            Return "Erro"

        End Try

    End Function

    Function executadesmembramento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal exercicio As Integer, ByVal tributo As Integer)
        Dim transacao As SqlClient.SqlTransaction = Nothing
        Try


            Dim WvalorTrib As Decimal = 0
            Dim WParcela As Integer = 0
            Dim Wmesparc As Integer = 0
            ' WquantSub is set per installment to the next free sub-debt number.
            Dim WquantSub As Integer = 1


            Dim da As SqlClient.SqlDataAdapter
            Dim dt As New DataSet

            Dim dlinha As DataRow
            ' The query takes the same open-installment filter as AlimentaTributos, narrowed to
            ' one tax. It returns one row per unpaid installment of that tax.
            da = New SqlClient.SqlDataAdapter("Select * from tb_cadastro_financeiro_seq " & _
        " where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and parcela <> 0 and cddivida=0 and cdsubdivida=0 and tributo=@tributo and pagamento is null", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
            da.Fill(dt)

            ' The tax's installments are split in one transaction, so a failure on any of them
            ' leaves every installment as it was and a retry splits each one once.
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            transacao = conn.BeginTransaction()

            For Each dlinha In dt.Tables(0).Rows
                WvalorTrib = dlinha("valor").ToString
                WParcela = dlinha("parcela").ToString
                Wmesparc = dlinha("mes").ToString

                Dim buscasub As New SqlClient.SqlCommand("", conn)
                buscasub.CommandText = "Select isnull(max(cdsubdivida),0) + 1 from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema" & _
                    " and ano = @ano and mes = @mes and parcela = @parcela and cddivida=0"
                buscasub.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                buscasub.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                buscasub.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                buscasub.Parameters.Add("@mes", SqlDbType.Int).Value = Wmesparc
                buscasub.Parameters.Add("@parcela", SqlDbType.Int).Value = WParcela
                buscasub.Transaction = transacao
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                WquantSub = buscasub.ExecuteScalar()

                Dim insereparc As New SqlClient.SqlCommand("", conn)
                ' The INSERT copies the parent installment row (cdsubdivida = 0) with the same
                ' year, month and installment number. Only cdsubdivida becomes WquantSub and the
                ' value becomes this tax's share. It must run before the parent is reduced, but it
                ' copies no value from the parent, so only the matching keys matter.
                insereparc.CommandText = "INSERT INTO tb_cadastro_financeiro(contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida," & _
                    "valor,vencimento,data_inscricao_divida,livro_numero,livro_folha,ano_certidao,numero_certidao) " & _
                    "SELECT contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,@cdsubdivida,@WvalorTrib,vencimento,data_inscricao_divida,livro_numero,livro_folha,ano_certidao,numero_certidao " & _
                    "FROM tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema" & _
                    " and ano = @ano and mes = @mes and parcela = @parcela and cddivida=0 and cdsubdivida=0"
                insereparc.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = WquantSub
                insereparc.Parameters.Add("@WvalorTrib", SqlDbType.Decimal).Value = WvalorTrib
                insereparc.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                insereparc.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                insereparc.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                insereparc.Parameters.Add("@mes", SqlDbType.Int).Value = Wmesparc
                insereparc.Parameters.Add("@parcela", SqlDbType.Int).Value = WParcela
                insereparc.Transaction = transacao
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                insereparc.ExecuteNonQuery()



                Dim updateparc As New SqlClient.SqlCommand("", conn)
                ' The parent installment keeps the rest. Example: a parent of 120,00 with a tax
                ' share of 40,00 becomes 80,00, and the new sub-debt row holds 40,00.
                updateparc.CommandText = "update tb_cadastro_financeiro set valor = valor - @wvalor" & _
             " where sistema = @sistema and seqsistema = @seqsistema" & _
                " and ano = @ano and mes = @mes and parcela = @parcela and cddivida=0 and cdsubdivida=0"

                updateparc.Parameters.Add("@wvalor", SqlDbType.Decimal).Value = WvalorTrib
                updateparc.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                updateparc.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                updateparc.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                updateparc.Parameters.Add("@mes", SqlDbType.Int).Value = Wmesparc
                updateparc.Parameters.Add("@parcela", SqlDbType.Int).Value = WParcela
                updateparc.Transaction = transacao
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                updateparc.ExecuteNonQuery()

                'atualiza item desmembrado
                Dim updateparc2 As New SqlClient.SqlCommand("", conn)
                ' Marking the tax's detail rows with the new sub-debt number takes them out of the
                ' cdsubdivida = 0 filters. A later listing or split no longer sees them.
                updateparc2.CommandText = "update tb_cadastro_financeiro_seq set cdsubdivida=@cdsubdivida" & _
             " where sistema = @sistema and seqsistema = @seqsistema" & _
                " and ano = @ano and mes = @mes and parcela = @parcela and cddivida=0 and cdsubdivida=0 and tributo = @tributo"
                updateparc2.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                updateparc2.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
                updateparc2.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio
                updateparc2.Parameters.Add("@mes", SqlDbType.Int).Value = Wmesparc
                updateparc2.Parameters.Add("@parcela", SqlDbType.Int).Value = WParcela
                updateparc2.Parameters.Add("@tributo", SqlDbType.Int).Value = tributo
                updateparc2.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = WquantSub
                updateparc2.Transaction = transacao

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                updateparc2.ExecuteNonQuery()

            Next
            transacao.Commit()
            conn.Close()

            Return ""

        Catch ex As Exception
            If Not IsNothing(transacao) Then
                Try : transacao.Rollback() : Catch : End Try
            End If
            ' Any failure is shown to the user, and "Erro" is returned to BuscaTributosDesmembrar.
            MsgBox(ex.Message)
            Return "Erro"
        End Try

    End Function

    Public Sub GravarDesmembramento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal valor_total As Decimal, ByVal valor_selecao As Decimal, ByVal valor_final As Decimal)
        Dim gravadesmembramento_tributo As New SqlClient.SqlCommand("", conn)
        ' The log stores the three totals passed in by the caller, not values recomputed from the
        ' database.
        gravadesmembramento_tributo.CommandText = "INSERT INTO tb_desmembramento_tributo(sistema,seqsistema,ano,valor_total,valor_selecao,valor_final,data_geracao,usuario) VALUES (@sistema,@seqsistema,@ano,@valor_total,@valor_selecao,@valor_final,@data_geracao,@usuario)"
        gravadesmembramento_tributo.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        gravadesmembramento_tributo.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        gravadesmembramento_tributo.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        gravadesmembramento_tributo.Parameters.Add("@valor_total", SqlDbType.Decimal).Value = valor_total
        gravadesmembramento_tributo.Parameters.Add("@valor_selecao", SqlDbType.Decimal).Value = valor_selecao
        gravadesmembramento_tributo.Parameters.Add("@valor_final", SqlDbType.Decimal).Value = valor_final
        ' The generation time comes from the client clock via Now(), and the user from the global
        ' WkCodUsuario.
        gravadesmembramento_tributo.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now()
        gravadesmembramento_tributo.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario


        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        gravadesmembramento_tributo.ExecuteNonQuery()

        conn.Close()
    End Sub


End Class
