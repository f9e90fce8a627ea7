Imports System.Data.SqlClient
Imports System.Globalization

''' <summary>
''' Data of FrmConsultaDAM: the DAMs issued (tb_dam) with their payment (tb_dam_baixa, a payment
''' whose exclusion was recorded does not count) and the debts each one gathers (tb_dam_detalhes).
''' </summary>
Public Class dbConsultaDam

    Public Sub Limpar()
        FrmConsultaDAM.TxtDam.Text = ""
        FrmConsultaDAM.TxtDataIni.Text = ""
        FrmConsultaDAM.TxtDataFin.Text = ""
        FrmConsultaDAM.TxtContribuinte.Text = ""
        FrmConsultaDAM.CmbContribuinte.SelectedValue = -1
        FrmConsultaDAM.TxtDivida.Text = ""
        FrmConsultaDAM.ratodas.Checked = True
        FrmConsultaDAM.TxtPagamentoIni.Text = ""
        FrmConsultaDAM.TxtPagamentoFin.Text = ""
        FrmConsultaDAM.GrupoPagamento.Visible = False
        FrmConsultaDAM.ChDesconto.Checked = False
        FrmConsultaDAM.DtGrid.DataSource = Nothing
        FrmConsultaDAM.GrDetalhamento.Visible = False
        FrmConsultaDAM.Button4.Text = "Detalhar DAM"
    End Sub

    ''' <summary>
    ''' Binds the taxpayer combo to the taxpayers not excluded, by name; the value is the code.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmConsultaDAM.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmConsultaDAM.CmbContribuinte.DisplayMember = "nome"
            FrmConsultaDAM.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' "" when a taxpayer has this code, "Erro" when none has.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Integer) As String
        Dim cmd As New SqlCommand("select count(*) from tb_contribuinte where codigo = @codigo", conn)
        cmd.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
        If conn.State = ConnectionState.Closed Then conn.Open()
        Dim existe As Integer = cmd.ExecuteScalar()
        conn.Close()
        If existe = 0 Then Return "Erro"
        Return ""
    End Function

    ''' <summary>
    ''' Lists the DAMs that pass every filter given (an empty one is left out): number, issue
    ''' period, taxpayer, paid (in a payment period) or unpaid, holding active debt due up to a date,
    ''' with a discount. Column 0 is the DAM number and column 3 the taxpayer's name.
    ''' </summary>
    Public Sub Consulta(ByVal grid As DataGridView, ByVal dam As String, ByVal dataini As String, ByVal datafin As String, ByVal contribuinte As String, ByVal pagas As Boolean,
                        ByVal naopagas As Boolean, ByVal divida As String, ByVal pagamentoini As String, ByVal pagamentofin As String, ByVal desconto As Boolean)
        Dim sql As String = "SELECT tb_dam.id, tb_dam.data_geracao, tb_dam.contribuinte, tb_contribuinte.nome, tb_dam.vencimento_dam, tb_dam.valor_original, tb_dam.valor_correcao, " &
            "tb_dam.valor_multa, tb_dam.valor_juros, tb_dam.valor_desconto, tb_dam.valor_sugerido, tb_dam_baixa.data_pagamento " &
            "FROM tb_dam inner join tb_contribuinte on tb_dam.contribuinte = tb_contribuinte.codigo " &
            "left join tb_dam_baixa on tb_dam.id = tb_dam_baixa.id_dam and tb_dam_baixa.data_exclusao is null where not tb_dam.id is null"
        Dim da As New SqlDataAdapter("", conn)
        Try
            If dam <> "" Then
                sql &= " and tb_dam.id = @id"
                da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = Val(dam)
            End If
            If dataini <> "" And datafin <> "" Then
                sql &= " and tb_dam.data_geracao between @dataini and @datafin"
                da.SelectCommand.Parameters.Add("@dataini", SqlDbType.Date).Value = Data(dataini)
                da.SelectCommand.Parameters.Add("@datafin", SqlDbType.Date).Value = Data(datafin)
            End If
            If contribuinte <> "" Then
                sql &= " and tb_dam.contribuinte = @contribuinte"
                da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Val(contribuinte)
            End If
            If pagas Then
                sql &= " and not tb_dam_baixa.data_pagamento is null"
                If pagamentoini <> "" And pagamentofin <> "" Then
                    sql &= " and tb_dam_baixa.data_pagamento between @pagamentoini and @pagamentofin"
                    da.SelectCommand.Parameters.Add("@pagamentoini", SqlDbType.Date).Value = Data(pagamentoini)
                    da.SelectCommand.Parameters.Add("@pagamentofin", SqlDbType.Date).Value = Data(pagamentofin)
                End If
            End If
            If naopagas Then
                sql &= " and tb_dam_baixa.data_pagamento is null"
            End If
            If divida <> "" Then
                sql &= " and tb_dam.id in (select id from tb_dam_detalhes where cddivida > 0 and vencimento <= @divida)"
                da.SelectCommand.Parameters.Add("@divida", SqlDbType.Date).Value = Data(divida)
            End If
            If desconto Then
                sql &= " and tb_dam.valor_desconto > 0"
            End If
        Catch ex As FormatException
            MsgBox(ex.Message)
            Exit Sub
        End Try
        da.SelectCommand.CommandText = sql & " order by tb_dam.id"
        Dim ds As New DataSet
        da.Fill(ds)
        Cabecalho(ds.Tables(0), "N.º DAM", "Emissão", "Contrib.", "Nome", "Vencimento", "Original", "Correção", "Multa", "Juros", "Desconto", "Total", "Pagamento")
        grid.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' The debts gathered in one DAM, with the charges each one carried.
    ''' </summary>
    Public Sub DetalhamentoDam(ByVal grid As DataGridView, ByVal id As Double)
        Dim da As New SqlDataAdapter("select sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida, vencimento, valor, valor_correcao, valor_multa, valor_juros, valor_desconto, valor_sugerido " &
            "from tb_dam_detalhes where id = @id order by sistema, seqsistema, ano, mes, parcela, cddivida, cdsubdivida", conn)
        da.SelectCommand.Parameters.Add("@id", SqlDbType.BigInt).Value = id
        Dim ds As New DataSet
        da.Fill(ds)
        Cabecalho(ds.Tables(0), "Sistema", "Cadastro", "Ano", "Mês", "Parcela", "Dívida", "Sub", "Vencimento", "Valor", "Correção", "Multa", "Juros", "Desconto", "Total")
        grid.DataSource = ds.Tables(0)
    End Sub

    ''' <summary>
    ''' The grid's headers are the table's column names, given before it is bound: the detail grid
    ''' is bound while hidden, before it has columns.
    ''' </summary>
    Private Sub Cabecalho(ByVal tabela As DataTable, ByVal ParamArray titulos() As String)
        For i As Integer = 0 To Math.Min(titulos.Length, tabela.Columns.Count) - 1
            tabela.Columns(i).ColumnName = titulos(i)
        Next
    End Sub

    ''' <summary>
    ''' A date typed dd/MM/yyyy; other text stops the query with the screen's own message.
    ''' </summary>
    Private Function Data(ByVal texto As String) As Date
        Dim valor As Date
        If Not Date.TryParseExact(texto, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, valor) Then
            Throw New FormatException("Data Inválida!")
        End If
        Return valor
    End Function

End Class
