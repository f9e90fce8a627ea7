Public Class dbIndiceAumento

    Sub Limpar()
        ' Clears the form's filters: the system combo gets -1 as its selected value, and both
        ' fiscal-year boxes are emptied.
        FrmIndiceAumento.CmbSistema.SelectedValue = -1
        FrmIndiceAumento.TxtExercicioAnterior.Text = ""
        FrmIndiceAumento.TxtExercicioAtual.Text = ""

    End Sub

    Sub AlimentaSistema()
        'Carregar sistemas
        Try
            ' Each combo entry shows code and description as "codigo - descricao", while the
            ' selected value stays the bare code.
            Dim daSistema As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dsSistema As New DataSet
            daSistema.Fill(dsSistema)
            FrmIndiceAumento.CmbSistema.DataSource = dsSistema.Tables(0).DefaultView
            FrmIndiceAumento.CmbSistema.DisplayMember = "coluna12"
            FrmIndiceAumento.CmbSistema.ValueMember = "codigo"

        Catch x As Exception
            MsgBox(x.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the grid with one row per registration. The current-year totals come from the IPTU
    ''' calculation table, or from the financial table when financeiro is true. The previous-year
    ''' total always comes from the financial table.
    ''' </summary>
    Sub consulta(ByVal sistema As Integer, ByVal exercicio_anterior As Integer, ByVal exercicio_atual As Integer, ByVal financeiro As Boolean)
        Dim cadastro As Double = 0
        Dim valor_anterior As Decimal = 0
        Dim valor_atual As Decimal = 0
        Dim aumento As Decimal = 0
        Dim tipo As String = ""
        Dim setor As String = ""
        Dim sql As String = ""

        ' The grid is emptied first, so running the query again replaces the rows rather than
        ' adding to them.
        FrmIndiceAumento.GridItens.Rows.Clear()
        If Not financeiro Then
            ' Sums the non-deleted calculation entries per registration for the current year. The
            ' system filter is applied only in the financial branch.
            sql = "Select cadastro,sum(valor) as valor from tb_calculo_iptu where exercicio = @exercicio_atual and data_exclusao is null group by cadastro order by cadastro"
        Else
            ' Only regular instalments are counted: debt and sub-debt 0, parcel above zero and not
            ' 900, and not yet moved to debt.
            sql = "Select seqsistema as cadastro,sum(valor) as valor from tb_cadastro_financeiro where ano = @exercicio_atual and sistema = @sistema and cddivida=0 and cdsubdivida=0 and parcela > 0 and data_inclusao_divida is null and parcela <> 900 group by seqsistema order by seqsistema"
        End If

        Dim dt As New DataSet
        Dim da As New Data.SqlClient.SqlDataAdapter(sql, conn)
        da.SelectCommand.Parameters.Add("@exercicio_atual", SqlDbType.Int).Value = exercicio_atual
        ' @sistema is set in both branches, although only the financial query uses it.
        da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        da.Fill(dt)
        For Each R As DataRow In dt.Tables(0).Rows
            cadastro = R.Item("cadastro")
            valor_atual = R.Item("valor")

            'Buscar Valor do Exercicio Anterior
            Dim dtAnterior As New DataSet
            ' Runs once per registration with the same filters as the financial query, but for the
            ' previous year. SUM gives a single row, holding NULL when nothing matches.
            Dim daAnterior As New Data.SqlClient.SqlDataAdapter("Select sum(valor) from tb_cadastro_financeiro where sistema=@sistema and ano=@ano and cddivida=0 and cdsubdivida=0 and parcela > 0 and parcela <> 900 and seqsistema=@cadastro and data_inclusao_divida is null", conn)
            daAnterior.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            daAnterior.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daAnterior.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = exercicio_anterior
            daAnterior.Fill(dtAnterior)
            If dt.Tables(0).Rows.Count > 0 Then
                With dtAnterior.Tables(0).Rows(0)
                    If Not IsDBNull(.Item(0)) Then
                        valor_anterior = .Item(0)
                    Else
                        valor_anterior = 0
                    End If
                End With
            Else
                valor_anterior = 0
            End If

            'Calculando percentual 
            If valor_anterior = 0 Then
                ' With no previous amount, the increase is shown as a flat 100.
                aumento = 100
            Else
                ' Example: previous 200 and current 250 give (100 / 200) * 250 - 100 = 25, which
                ' is the percent change rounded to two decimals. A current amount of 0 gives -100.
                aumento = (((100 / valor_anterior) * valor_atual) - 100)
                aumento = Math.Round(aumento, 2)
            End If

            'Verificando Tipo
            If TipoCadastro(exercicio_atual, cadastro) > 0 Then
                tipo = "Edificado"
            Else
                tipo = "Terreno"
            End If

            'Verificando o Setor
            setor = SetorCadastro(exercicio_atual, cadastro)


            ' Registrations that are zero in both years are left out of the grid.
            If valor_anterior <> 0 Or valor_atual <> 0 Then
                AdicionaItem(cadastro, valor_anterior, valor_atual, aumento, tipo, setor)
            End If
            ' Lets the form repaint and respond during the loop, because every row makes three
            ' more database queries.
            My.Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Returns the edificacao value for the registration and year. If no row matches, it
    ''' returns 0; a query error is shown and also returns 0.
    ''' </summary>
    Function TipoCadastro(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim tipo As Integer = 0
        Try
            Dim da2Param As String = "Select edificacao from tb_cadastro_iptu where cadastro = @cadastro and exercicio = @exercicio"
            Dim da2 As New Data.SqlClient.SqlDataAdapter(da2Param, conn)
            da2.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio


            Dim ds As New DataSet
            da2.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                Return 0
            End If
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item(0)) Then
                    tipo = .Item(0)
                End If
            End With

            Return tipo
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns codigo_setor for the registration and year, or 0 if the value is NULL or no row
    ''' exists; a query error is shown and also returns 0.
    ''' </summary>
    Function SetorCadastro(ByVal exercicio As Integer, ByVal cadastro As Double)
        Dim codigo_setor As Integer = 0
        Try
            Dim da2Param As String = "Select codigo_setor from tb_cadastro_iptu where cadastro = @cadastro and exercicio = @exercicio"
            Dim da2 As New Data.SqlClient.SqlDataAdapter(da2Param, conn)
            da2.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da2.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio


            Dim ds As New DataSet
            da2.Fill(ds)
            If ds.Tables(0).Rows.Count = 0 Then
                Return 0
            End If
            With ds.Tables(0).Rows(0)
                If Not IsDBNull(.Item(0)) Then
                    codigo_setor = .Item(0)
                End If
            End With

            Return codigo_setor
        Catch ex As Exception
            MsgBox(ex.Message)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds one grid row by hand. The six cells are added in the same order as the grid's
    ''' columns, so changing that order shifts the values into the wrong columns.
    ''' </summary>
    Sub AdicionaItem(ByVal cadastro As Double, ByVal valor_anterior As Decimal, ByVal valor_atual As Decimal, ByVal aumento As Decimal, ByVal tipo As String, ByVal setor As String)
        Dim colum1 As DataGridViewCell
        Dim colum2 As DataGridViewCell
        Dim colum3 As DataGridViewCell
        Dim colum4 As DataGridViewCell
        Dim colum5 As DataGridViewCell
        Dim colum6 As DataGridViewCell
        Dim row As New DataGridViewRow


        'Coluna 1 (Cadastro)
        colum1 = New DataGridViewTextBoxCell
        colum1.Value = cadastro
        row.Cells.Add(colum1)

        'Coluna 2 (Valor Exercicio Anterior)
        colum2 = New DataGridViewTextBoxCell
        colum2.Value = valor_anterior
        row.Cells.Add(colum2)


        'Coluna 3 (Valor Exercicio Atual)
        colum3 = New DataGridViewTextBoxCell
        colum3.Value = valor_atual
        row.Cells.Add(colum3)

        'Coluna 4 (Aumento)
        colum4 = New DataGridViewTextBoxCell
        colum4.Value = aumento
        row.Cells.Add(colum4)

        'Coluna 5 (Tipo do Cadastro)
        colum5 = New DataGridViewTextBoxCell
        colum5.Value = tipo
        row.Cells.Add(colum5)

        'Coluna 6 (Setor do Cadastro)
        colum6 = New DataGridViewTextBoxCell
        colum6.Value = setor
        row.Cells.Add(colum6)


        FrmIndiceAumento.GridItens.Rows.Add(row)
        row = Nothing

    End Sub
End Class
