''' <summary>
''' Fills a form's system combo box and a grid that compares, for each property record, a
''' current-year total with the previous-year financial total, plus the percentage increase, a type
''' label and a sector. consulta picks where the current totals come from and loops over them. For
''' each record it runs one query for the previous-year total and two lookups, TipoCadastro and
''' SetorCadastro. It then passes the results to AdicionaItem, which appends a grid row. Every
''' method works through the shared form FrmIndiceAumento and the connection CadSis.conn.
''' </summary>
Public Class dbIndiceAumento

    Public Sub Limpar()
        FrmIndiceAumento.CmbSistema.SelectedValue = -1
        FrmIndiceAumento.TxtExercicioAnterior.Text = ""
        FrmIndiceAumento.TxtExercicioAtual.Text = ""
    End Sub

    ''' <summary>
    ''' Each item shows "code - description" and keeps the code as its value. On any error the
    ''' message is shown and the list is left unfilled.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            ' Both columns are cast to varchar so that + joins text; with codigo left as an
            ' integer, SQL Server would try to convert the other side to a number instead.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", CadSis.conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmIndiceAumento.CmbSistema.DataSource = ds.Tables(0).DefaultView
            FrmIndiceAumento.CmbSistema.DisplayMember = "coluna12"
            FrmIndiceAumento.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' sistema always filters the previous-year query, but it filters the current-year query only
    ''' when financeiro is True. With financeiro False, current totals come from tb_calculo_iptu for
    ''' every property in the year.
    ''' </summary>
    Public Sub consulta(sistema As Integer, exercicio_anterior As Integer, exercicio_atual As Integer, financeiro As Boolean)
        Dim cadastro As Double = 0
        Dim valor_anterior As Decimal = 0.0
        Dim valor_atual As Decimal = 0.0
        Dim aumento As Decimal = 0.0
        Dim cTipo As String = ""
        Dim cSetor As String = ""
        Dim strSql As String = ""


        ' Clearing first means each call shows only its own results.
        FrmIndiceAumento.GridItens.Rows.Clear()
        If financeiro = False Then
            strSql = "Select cadastro,sum(valor) as valor from tb_calculo_iptu where exercicio = @exercicio_atual and data_exclusao is null group by cadastro order by cadastro"
        Else
            ' These filters match the previous-year query below, so both years sum the same kind
            ' of installments.
            strSql = "Select seqsistema as cadastro,sum(valor) as valor from tb_cadastro_financeiro where ano = @exercicio_atual and sistema = @sistema and cddivida=0 and cdsubdivida=0 and parcela > 0 and data_inclusao_divida is null and parcela <> 900 group by seqsistema order by seqsistema"
        End If

        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter(strSql, CadSis.conn)
        da.SelectCommand.Parameters.Add("@exercicio_atual", SqlDbType.Int).Value = exercicio_atual
        If financeiro Then
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        End If

        da.Fill(ds)

        For Each rw As DataRow In ds.Tables(0).Rows

            ' cadastro is held as Double by implicit conversion and is sent back as BigInt in each
            ' per-record query.
            cadastro = rw("cadastro")
            valor_atual = rw("valor")

            Dim dsAnterior As New DataSet
            ' This runs once for each current-year row, alongside the two lookups below, so a year
            ' with many properties issues three queries per property.
            Dim daAnterior As New SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro where sistema=@sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and parcela > 0 and parcela <> 900 and seqsistema=@cadastro and data_inclusao_divida is null", CadSis.conn)
            daAnterior.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daAnterior.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daAnterior.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio_anterior
            daAnterior.Fill(dsAnterior)

            ' A SUM without GROUP BY returns one row even when nothing matches, so a property with
            ' no previous-year entries arrives as DBNull and becomes 0.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim rwAnterior As DataRow = dsAnterior.Tables(0).Rows(0)
                If Not IsDBNull(rwAnterior(0)) Then
                    valor_anterior = rwAnterior(0)
                Else
                    valor_anterior = 0.0
                End If
            Else
                valor_anterior = 0.0
            End If

            ' With no previous total the increase is reported as 100. Otherwise it is
            ' atual/anterior·100 − 100; for example, anterior 200 and atual 250 give 0.5 × 250 −
            ' 100 = 25.00.
            If valor_anterior = 0 Then
                aumento = 100.0
            Else
                aumento = 100 / valor_anterior
                aumento = (aumento * valor_atual)
                aumento = aumento - 100
                aumento = Math.Round(aumento, 2)
            End If

            ' Any positive edificacao value counts as built. A missing row or a null value gives 0
            ' and the label "Terreno".
            If TipoCadastro(exercicio_atual, cadastro) > 0 Then
                cTipo = "Edificado"
            Else
                cTipo = "Terreno"
            End If
            cSetor = SetorCadastro(exercicio_atual, cadastro)

            ' Properties with zero in both years are left out of the grid.
            If valor_anterior <> 0 Or valor_atual <> 0 Then
                AdicionaItem(cadastro, valor_anterior, valor_atual, aumento, cTipo, cSetor)
            End If

            ' Lets the form repaint and respond between records while a long loop runs.
            Application.DoEvents()

        Next
    End Sub

    ''' <summary>
    ''' Returns 0 when the property has no tb_cadastro_iptu row for that year; a query error is
    ''' shown and also returns 0.
    ''' </summary>
    Public Function TipoCadastro(exercicio As Integer, cadastro As Double)
        ' With no return type declared, the function returns Object, and callers compare it as a
        ' number.
        Dim tipo As Integer = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select edificacao from tb_cadastro_iptu where cadastro = @cadastro and exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                Return 0
            End If
            ' If several rows match, only the first is read.
            Dim rw As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(rw(0)) Then
                tipo = rw(0)
            End If

            TipoCadastro = tipo
        Catch ex As Exception
            MsgBox(ex.Message)
            TipoCadastro = 0

        End Try
    End Function

    ''' <summary>
    ''' Returns 0 when the property has no record for that year; a query error is shown and also
    ''' returns 0. The number is shown in the grid as text.
    ''' </summary>
    Public Function SetorCadastro(exercicio As Integer, cadastro As Double)
        ' The integer result becomes the string setor parameter of AdicionaItem through implicit
        ' conversion.
        Dim setor As Integer = 0
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select codigo_setor from tb_cadastro_iptu where cadastro = @cadastro and exercicio = @exercicio", CadSis.conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio

            da.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                Return 0
            End If
            Dim rw As DataRow = ds.Tables(0).Rows(0)

            If Not IsDBNull(rw(0)) Then
                setor = rw(0)
            End If

            SetorCadastro = setor
        Catch ex As Exception
            MsgBox(ex.Message)
            SetorCadastro = 0
        End Try
    End Function

    ''' <summary>
    ''' Cells are added in the grid's column order: record, previous total, current total, increase,
    ''' type, sector. The grid's columns must match this count and order.
    ''' </summary>
    Public Sub AdicionaItem(cadastro As Double, valor_anterior As Decimal, valor_atual As Decimal, aumento As Decimal,
                            tipo As String, setor As String)
        Dim row As New DataGridViewRow

        Dim codigo As New DataGridViewTextBoxCell
        Dim CellValorAnterior As New DataGridViewTextBoxCell
        Dim CellValorAtual As New DataGridViewTextBoxCell
        Dim CellAumento As New DataGridViewTextBoxCell
        Dim cellTipo As New DataGridViewTextBoxCell
        Dim cellSetor As New DataGridViewTextBoxCell

        codigo.Value = cadastro
        row.Cells.Add(codigo)

        CellValorAnterior.Value = valor_anterior
        row.Cells.Add(CellValorAnterior)

        CellValorAtual.Value = valor_atual
        row.Cells.Add(CellValorAtual)

        CellAumento.Value = aumento
        row.Cells.Add(CellAumento)

        cellTipo.Value = tipo
        row.Cells.Add(cellTipo)

        cellSetor.Value = setor
        row.Cells.Add(cellSetor)

        FrmIndiceAumento.GridItens.Rows.Add(row)
        row = Nothing
    End Sub
End Class
