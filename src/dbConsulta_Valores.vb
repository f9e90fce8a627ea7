Imports System.Data.SqlClient

''' <summary>
''' Holds the queries and grid logic behind FrmConsulta_Valores; every method reads from or writes
''' to that form's controls directly, so it works only while the form's controls exist.
''' </summary>
Public Class dbConsulta_Valores

    ''' <summary>
    ''' Shared calculator used by ConsultaDivida for correction, multa and juros, and for deciding
    ''' whether a parcelamento discount is added back to the amount due.
    ''' </summary>
    Protected objGeral As dbGeral
    ''' <summary>
    ''' Source of the colour table that ConsultaDivida reads once per query to paint grid rows by
    ''' debt situation.
    ''' </summary>
    Protected objCor As dbConfigCores

    Public Sub New()
        objGeral = New dbGeral
        objCor = New dbConfigCores
    End Sub

    ''' <summary>
    ''' Returns the contribuinte code that owns a cadastro, or 0 when no row matches. For sistema 2
    ''' the lookup goes to tb_cadastro_iptu for the current WkExercicio; for every other sistema it
    ''' goes to tb_cadastro_financeiro by sistema and seqsistema. Only the first returned row is
    ''' used, so a cadastro with several financial rows yields the contribuinte of whichever row the
    ''' server returns first.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(sistema As Integer, seqsistema As Double)
        Dim wkContribuinte As Integer = 0
        Dim dsContribuinte As New DataSet
        Dim drContribuinte As DataRow
        Dim daContribuinte As SqlDataAdapter
        Dim nome As String = ""
        If sistema = 2 Then
            daContribuinte = New SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            With daContribuinte.SelectCommand
                .Parameters.Add("@exercicio", SqlDbType.Int).Value = CadSis.WkExercicio
                .Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            End With
        Else
            daContribuinte = New SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            With daContribuinte.SelectCommand
                .Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                .Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            End With
        End If

        daContribuinte.Fill(dsContribuinte)
        If dsContribuinte.Tables(0).Rows.Count > 0 Then
            drContribuinte = dsContribuinte.Tables(0).Rows(0)
            ' The text of the column is converted implicitly to the Integer result.
            wkContribuinte = drContribuinte("contribuinte").ToString
        End If

        Return wkContribuinte
    End Function
    ''' <summary>
    ''' Sets the "seleciona" checkbox of every grid row to the given value. It then recalculates the
    ''' totals, because SomarValorGrid counts only selected rows.
    ''' </summary>
    Public Sub MarcarTodos(opcao As Boolean)
        For Each linha As DataGridViewRow In FrmConsulta_Valores.GridItens.Rows


            If opcao Then
                linha.Cells("seleciona").Value = True
            Else
                linha.Cells("seleciona").Value = False
            End If
        Next
        SomarValorGrid()
    End Sub
    ''' <summary>
    ''' Resets every filter and result on the form, including contribuinte, cadastro range and
    ''' certidão. The totals go back to the text "0,00", and both grids are emptied.
    ''' </summary>
    Public Sub Limpar()
        FrmConsulta_Valores.TxtConsulta.Text = ""
        FrmConsulta_Valores.TxtContribuinte.Text = ""
        FrmConsulta_Valores.TxtVencimento.Value = Now
        FrmConsulta_Valores.CmbContribuinte.SelectedValue = -1
        ' Users flagged WkUsuarioAgua = "Sim" only see sistemas 1 and 6 in the list (see
        ' AlimentaSistema), so sistema 1 is preselected for them. Everyone else starts with no
        ' sistema chosen.
        If WkUsuarioAgua = "Sim" Then
            FrmConsulta_Valores.pnParcelamento.SelectedValue = 1
        Else
            FrmConsulta_Valores.pnParcelamento.SelectedValue = -1

        End If
        FrmConsulta_Valores.TxtCadastro.Text = ""
        FrmConsulta_Valores.TxtCadastroFinal.Text = ""
        FrmConsulta_Valores.TxtAno.Text = ""
        FrmConsulta_Valores.TxtMes.Text = ""
        FrmConsulta_Valores.TxtParcela.Text = ""
        FrmConsulta_Valores.TxtCodDivida.Text = ""
        FrmConsulta_Valores.TxtCodSubDivida.Text = ""
        FrmConsulta_Valores.TxtValor.Text = "0,00"
        FrmConsulta_Valores.TxtValorPago.Text = "0,00"
        FrmConsulta_Valores.TxtValorCorrigido.Text = "0,00"
        FrmConsulta_Valores.TxtAnoCertidao.Text = ""
        FrmConsulta_Valores.TxtNumeroCertidao.Text = ""
        FrmConsulta_Valores.GridItens.Rows.Clear()
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Lighter reset that keeps the contribuinte, sistema, cadastro and certidão filters. It clears
    ''' only the period and dívida fields, the totals and both grids, so a new search can reuse the
    ''' same subject.
    ''' </summary>
    Public Sub Limpar1()
        FrmConsulta_Valores.TxtVencimento.Value = Now
        FrmConsulta_Valores.TxtAno.Text = ""
        FrmConsulta_Valores.TxtMes.Text = ""
        FrmConsulta_Valores.TxtParcela.Text = ""
        FrmConsulta_Valores.TxtCodDivida.Text = ""
        FrmConsulta_Valores.TxtCodSubDivida.Text = ""
        FrmConsulta_Valores.TxtValor.Text = "0,00"
        FrmConsulta_Valores.TxtValorPago.Text = "0,00"
        FrmConsulta_Valores.TxtValorCorrigido.Text = "0,00"
        FrmConsulta_Valores.GridItens.Rows.Clear()
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Fills DataGridDetalhes with the tributos that make up one launch, identified by the full key
    ''' sistema, seqsistema, ano, mes, parcela, cddivida and cdsubdivida. Cancelled tributo lines
    ''' are excluded by the query. Each grid row has three positional cells: tributo code, its
    ''' description and its value.
    ''' </summary>
    Public Sub AlimentaDetalhes(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Dim dsDetalhes As New DataSet
        Dim linha As DataGridViewRow
        Dim cell1 As DataGridViewCell
        Dim cell2 As DataGridViewCell
        Dim cell3 As DataGridViewCell
        ' The grid is cleared before the query and again after Fill, so it is empty if Fill
        ' throws, and it never mixes rows from a previous launch.
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()

        Dim daDetalhes As New SqlDataAdapter("Select tributo,valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and mes=@mes and parcela = @parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null", conn)
        With daDetalhes.SelectCommand
            .Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            .Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            .Parameters.Add("@ano", SqlDbType.Int).Value = ano
            .Parameters.Add("@mes", SqlDbType.Int).Value = mes
            .Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            .Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            .Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        End With
        daDetalhes.Fill(dsDetalhes)
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()
        For Each drdetalhes As DataRow In dsDetalhes.Tables(0).Rows
            linha = New DataGridViewRow
            cell1 = New DataGridViewTextBoxCell
            cell1.Value = drdetalhes("tributo").ToString
            linha.Cells.Add(cell1)

            cell2 = New DataGridViewTextBoxCell

            ' The description is looked up with the global WkExercicio, not with the launch's ano,
            ' so a tributo is described as it is registered for the current exercise. Each call
            ' opens and closes the shared connection once per detail row.
            cell2.Value = BuscaTributo(WkExercicio, sistema, drdetalhes("tributo").ToString)
            linha.Cells.Add(cell2)
            cell3 = New DataGridViewTextBoxCell
            cell3.Value = drdetalhes("valor").ToString
            linha.Cells.Add(cell3)
            FrmConsulta_Valores.DataGridDetalhes.Rows.Add(linha)
            linha = Nothing
        Next


    End Sub

    ''' <summary>
    ''' Builds a text for TxtDescricao from tb_notaeletronica_escrituracao rows whose id equals
    ''' seqsistema. Each row adds a line with tipo, data_emissao and numero_nota, followed by its
    ''' observacoes when present.
    ''' </summary>
    Public Sub AlimentaDetalhesEscrituracao(seqsistema As Double)
        Dim dsDetalhes As New DataSet
        Dim Wktexto As String = ""

        Dim daDetalhes As New SqlDataAdapter("Select * from tb_notaeletronica_escrituracao where id=@seqsistema", conn)
        With daDetalhes.SelectCommand
            .Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema


        End With
        daDetalhes.Fill(dsDetalhes)

        ' When no row is found, TxtDescricao is left untouched and keeps whatever text it already
        ' had.
        If dsDetalhes.Tables(0).Rows.Count > 0 Then
            For Each drdetalhe As DataRow In dsDetalhes.Tables(0).Rows
                Wktexto += "Tipo: " & drdetalhe("tipo") & " Emissão: " & drdetalhe("data_emissao") & " Nota: " & drdetalhe("numero_nota") & vbNewLine
                If IsDBNull(drdetalhe("observacoes")) = False Then
                    Wktexto += drdetalhe("observacoes")
                End If

            Next

            FrmConsulta_Valores.TxtDescricao.Text = Wktexto
        End If


    End Sub
    ''' <summary>
    ''' Fills TxtDescricao with the descricao of the tb_receitas_diversas rows whose numero_guia
    ''' equals seqsistema. Several rows are concatenated without a separator, and null descriptions
    ''' are skipped.
    ''' </summary>
    Public Sub AlimentaDetalhesDiversas(seqsistema As Double)
        Dim dsDetalhes As New DataSet
        Dim Wktexto As String = ""

        Dim daDetalhes As New SqlDataAdapter("Select descricao from tb_receitas_diversas where numero_guia=@seqsistema", conn)
        With daDetalhes.SelectCommand
            .Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
        End With
        daDetalhes.Fill(dsDetalhes)

        ' As in the other detail loaders, an empty result leaves the previous description on
        ' screen.
        If dsDetalhes.Tables(0).Rows.Count > 0 Then
            For Each drdetalhe As DataRow In dsDetalhes.Tables(0).Rows

                If IsDBNull(drdetalhe("descricao")) = False Then
                    Wktexto += drdetalhe("descricao")

                End If
            Next

            FrmConsulta_Valores.TxtDescricao.Text = Wktexto
        End If


    End Sub

    ''' <summary>
    ''' Fills TxtDescricao with the observacao text of tb_inclusao_divida rows matching the full
    ''' launch key. Multiple observations are joined with no separator, and null ones are skipped.
    ''' </summary>
    Public Sub AlimentaDetalhesInclusao(sistema As Integer, seqsistema As Double, ano As Integer, mes As Integer, parcela As Integer, cddivida As Integer, cdsubdivida As Integer)
        Dim dsDetalhes As New DataSet
        Dim WkTexto As String = ""
        Dim daDetalhes As New SqlDataAdapter("Select * from tb_inclusao_divida where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and mes=@mes and parcela = @parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
        With daDetalhes.SelectCommand
            .Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            .Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            .Parameters.Add("@ano", SqlDbType.Int).Value = ano
            .Parameters.Add("@mes", SqlDbType.Int).Value = mes
            .Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            .Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
            .Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida


        End With
        daDetalhes.Fill(dsDetalhes)
        ' No matching inclusion leaves TxtDescricao unchanged.
        If dsDetalhes.Tables(0).Rows.Count > 0 Then
            For Each drdetalhe As DataRow In dsDetalhes.Tables(0).Rows

                If IsDBNull(drdetalhe("observacao")) = False Then
                    WkTexto += drdetalhe("observacao")
                End If

            Next

            FrmConsulta_Valores.TxtDescricao.Text = WkTexto
        End If


    End Sub

    ''' <summary>
    ''' Returns the descricao of a tributo for the given exercicio and sistema, or an empty result
    ''' when none exists. The values are inserted straight into the SQL text, so all three must be
    ''' numeric.
    ''' </summary>
    Public Function BuscaTributo(exercicio As Integer, sistema As Integer, Tributo As Integer)
        Dim cn As New SqlCommand("", conn)
        cn.CommandText = "Select descricao from tb_tributos where exercicio = " & exercicio & " and sistema = " & sistema & " and tributo = " & Tributo
        cn.Connection = conn
        ' ExecuteScalar needs an open connection, unlike SqlDataAdapter.Fill, which opens and
        ' restores it by itself.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim resultado As String
        resultado = cn.ExecuteScalar
        ' The shared connection is closed after every call, even if it was open before, so callers
        ' must not rely on it staying open.
        conn.Close()
        Return resultado
    End Function

    '******************************************************************************
    '   procedimento alimenta lista suspensa de contribuintes
    '******************************************************************************
    Public Sub AlimentaContribuinte()
        Try

            ' Only contribuintes without dt_exclusao are listed, ordered by name. The combo shows
            ' the nome and uses codigo as SelectedValue.
            Dim daContribuinte As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dsContribuinte As New DataSet
            daContribuinte.Fill(dsContribuinte)
            ' Binding to the DefaultView lets Limpar clear the choice with SelectedValue = -1.
            FrmConsulta_Valores.CmbContribuinte.DataSource = dsContribuinte.Tables(0).DefaultView
            FrmConsulta_Valores.CmbContribuinte.DisplayMember = "nome"
            FrmConsulta_Valores.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the sistema combo, named pnParcelamento, with "codigo - descricao" labels. Users with
    ''' WkUsuarioAgua = "Sim" see only codes 1 and 6. An error shows its message and leaves the
    ''' combo as it was.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim cmd As String = ""
            If WkUsuarioAgua = "Sim" Then
                cmd = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                cmd = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If

            Dim Sistema As New SqlDataAdapter(cmd, conn)
            Dim dsSistema As New DataSet
            Sistema.Fill(dsSistema)
            FrmConsulta_Valores.pnParcelamento.DataSource = dsSistema.Tables(0).DefaultView
            FrmConsulta_Valores.pnParcelamento.DisplayMember = "coluna12"
            FrmConsulta_Valores.pnParcelamento.ValueMember = "codigo"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Checks whether a contribuinte code exists. It returns "Erro" when tb_contribuinte has no row
    ''' with that codigo and an empty string otherwise, so callers test for "Erro" rather than for a
    ''' Boolean.
    ''' </summary>
    Public Function BuscaContribuinte(codigo As Double)
        Dim cn As New SqlCommand("", conn)
        cn.CommandText = "Select count(*) from tb_contribuinte where codigo = " & codigo
        cn.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim resultado As Integer
        resultado = cn.ExecuteScalar
        conn.Close()
        If resultado = 0 Then
            Return "Erro"
        Else
            Return ""

        End If

    End Function
    ''' <summary>
    ''' Runs the main debt query and rebuilds GridItens from it. The flow is: read the row colours,
    ''' build a WHERE clause only from the non-empty filters, bind the matching parameters, and fill
    ''' the grid one launch at a time. For open launches it computes correction, multa and juros up
    ''' to the date Pagamento. Each row is then coloured by situation, and the totals are recomputed
    ''' at the end. All filters arrive as text, and an empty string means "no filter".
    ''' </summary>
    Public Sub ConsultaDivida(contribuinte As String, sistema As String, cadastro As String, cadastrofinal As String, ano As String, anofinal As String, mes As String, parcela As String, coddivida As String, codsubdivida As String, Todos As Boolean, Pago As Boolean, Receber As Boolean, Pagamento As Date, chcorrecao As Boolean, chmulta As Boolean, chjuros As Boolean, ch_divida As Boolean, ch_parcelamento As Boolean, ano_certidao As String, numero_certidao As String, nCDA As Boolean, lancamento As String)
        ' A Nothing sistema, for example when no item is selected in the sistema combo, is turned
        ' into "" so the later "<> ''" tests treat it as "no filter".
        If sistema = Nothing Then
            sistema = ""
        End If
        Dim idx As Integer = 0
        Dim wkdiasmulta As Integer = 0
        Dim wkCorrecao As Decimal = 0
        Dim wkMulta As Decimal = 0
        Dim wkJuros As Decimal = 0
        Dim wkValorCorrigido As Decimal = 0
        Dim wkVenc As Date
        Dim wkValor_Cancelado As Decimal = 0
        Dim wkValor As Decimal = 0
        Dim wkdataDIvida As String = ""
        Dim wkTipobaixa As String = ""
        Dim wkquem As Integer = 0
        Dim wkcadastro As Double = 0
        Dim linha As DataGridViewRow
        Dim cell1 As DataGridViewCheckBoxCell

        Dim cell2 As DataGridViewCell
        Dim cell3 As DataGridViewCell
        Dim cell4 As DataGridViewCell
        Dim cell5 As DataGridViewCell
        Dim cell6 As DataGridViewCell
        Dim cell7 As DataGridViewCell
        Dim cell8 As DataGridViewCell
        Dim cell9 As DataGridViewCell
        Dim cell10 As DataGridViewCell
        Dim cell11 As DataGridViewCell
        Dim cell12 As DataGridViewCell
        Dim cell13 As DataGridViewCell
        Dim cell14 As DataGridViewCell
        Dim cell15 As DataGridViewCell
        Dim cell16 As DataGridViewCell
        Dim cell17 As DataGridViewCell
        Dim cell18 As DataGridViewCell
        Dim cell19 As DataGridViewCell
        Dim cell20 As DataGridViewCell
        Dim cell21 As DataGridViewCell
        Dim cell22 As DataGridViewCell
        Dim cell23 As DataGridViewCell
        Dim cell24 As DataGridViewCell
        Dim cell25 As DataGridViewCell
        Dim cell26 As DataGridViewCell
        Dim cell27 As DataGridViewCell
        Dim cell28 As DataGridViewCell
        ' Each colour starts as Color.Empty and is replaced only when its "chave" row holds a
        ' value that is neither empty nor a single space. An unconfigured situation therefore
        ' leaves rows with the grid's default background.
        Dim tb_Cor As DataTable = objCor.BuscarCores
        Dim cor_DividaAtiva As Color = Color.Empty
        Dim cor_DividaExercicio As Color = Color.Empty
        Dim cor_Parcelamento As Color = Color.Empty
        Dim cor_CDA As Color = Color.Empty
        Dim cor_ajuizamento As Color = Color.Empty
        If tb_Cor.Rows.Count > 0 Then
            For Each drCor As DataRow In tb_Cor.Rows

                Select Case drCor("chave")

                    Case "DividaAtiva"
                        If drCor("valor") <> " " And drCor("valor") <> "" Then
                            cor_DividaAtiva = Color.FromName(drCor("valor"))
                        End If
                    Case "DividaExercicio"
                        If drCor("valor") <> " " And drCor("valor") <> "" Then
                            cor_DividaExercicio = Color.FromName(drCor("valor"))
                        End If
                    Case "Parcelamento"
                        If drCor("valor") <> " " And drCor("valor") <> "" Then
                            cor_Parcelamento = Color.FromName(drCor("valor"))
                        End If
                    Case "CDA"
                        If drCor("valor") <> " " And drCor("valor") <> "" Then
                            cor_CDA = Color.FromName(drCor("valor"))
                        End If
                    Case "Ajuizamento"
                        If drCor("valor") <> " " And drCor("valor") <> "" Then
                            cor_ajuizamento = Color.FromName(drCor("valor"))
                        End If
                End Select
            Next
        End If
        Dim dsConsulta As New DataSet
        Dim WkSql As String = ""



        ' Two left joins bring najuizamento into the result. The first takes the tb_processo with
        ' the same certidão whose data_extorno is null; the second matches the launch in
        ' tb_processo_parcelas under that same najuizamento. najuizamento is therefore non-null
        ' only when the launch belongs to an unreversed process of its certidão. "not
        ' finan.sistema is null" is the fixed start that lets every filter be appended with " and
        ' ...".
        WkSql = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago,finan.data_inscricao_divida,finan.valor_cancelado,finan.pagamento,finan.data_parcelamento,finan.nossonumero,finan.data_cancelamento,finan.numero_certidao,processo.najuizamento,finan.tipo_baixa,finan.data_inclusao_divida,finan.ano_certidao,finan.data_credito,finan.id_banco_baixa,finan.desconto_parcelamento as desconto,finan.valor_desconto,finan.valor_correcao,finan.valor_multa,finan.valor_juros,finan.valor_outros from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where not finan.sistema is null "


        If contribuinte <> "" Then
            WkSql += " and finan.contribuinte = @contribuinte"
        End If
        If sistema <> "" Then
            WkSql += " and finan.sistema = @sistema"
        End If
        ' Cadastro range rules, traced: cadastro "100" with an empty final gives seqsistema = 100;
        ' "100" with "200" gives 100 to 200 inclusive; an empty cadastro with final "200" gives
        ' seqsistema = 200.
        If cadastro <> "" Then
            If cadastrofinal = "" Then
                WkSql += " and finan.seqsistema = @cadastro"
            Else
                WkSql += " and finan.seqsistema >= @cadastro"
            End If

        End If
        If cadastrofinal <> "" Then
            If cadastro = "" Then
                WkSql += " and finan.seqsistema = @cadastrofinal"
            Else
                WkSql += " and finan.seqsistema <= @cadastrofinal"
            End If

        End If

        ' The ano filter works like the cadastro filter. Both years give an inclusive range, for
        ' example 2019 to 2021. Only the first year, or only the final year, gives an exact match
        ' on that year.
        If ano <> "" And anofinal <> "" Then
            If ano <> "" Then
                WkSql += " and finan.ano >= @ano and finan.ano <=@anofinal"
            End If
        Else
            If ano <> "" Then
                WkSql += " and finan.ano = @ano"
            End If
            If anofinal <> "" Then
                WkSql += " and finan.ano = @anofinal"
            End If
        End If
        If mes <> "" Then
            WkSql += " and finan.mes = @mes"
        End If
        If parcela <> "" Then
            WkSql += " and finan.parcela = @parcela"
        End If
        If ano_certidao <> "" Then
            WkSql += " and finan.ano_certidao = @ano_certidao"
        End If
        If numero_certidao <> "" Then
            WkSql += " and finan.numero_certidao = @numero_certidao"
        End If
        ' nCDA keeps only launches without a certidão, where the number is either null or zero.
        If nCDA = True Then
            WkSql += " and (finan.numero_certidao is null or finan.numero_certidao=0)"
        End If
        If coddivida <> "" Then
            WkSql += " and finan.cddivida = @coddivida"
        End If
        If codsubdivida <> "" Then
            WkSql += " and finan.cdsubdivida = @codsubdivida"
        End If

        ' Pago keeps launches with a payment date and a positive amount paid that are not
        ' cancelled. A parcelled launch passes only if something was actually paid on it.
        If Pago Then
            WkSql += " and not finan.pagamento is null and (finan.data_parcelamento is null  or finan.valor_pago>0) and finan.data_cancelamento is null and finan.valor_pago > 0"
        End If
        ' Receber keeps launches with no payment date and parcela above zero. The same flag later
        ' forces the correction calculation for every row.
        If Receber Then
            WkSql += " and finan.pagamento is null and finan.parcela > 0"
        End If

        If ch_divida Then
            WkSql += " and not finan.data_inscricao_divida is null"
        End If

        ' ch_parcelamento keeps only launches with a cddivida above zero, which is also the test
        ' used below to paint a row with the parcelamento colour.
        If ch_parcelamento Then
            WkSql += " and finan.cddivida > 0"
        End If

        WkSql += " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"
        Dim daConsulta As New SqlDataAdapter(WkSql, conn)
        ' Each parameter is added under exactly the same condition that appended its placeholder
        ' above. A placeholder added without its parameter makes SQL Server reject the query for
        ' an undeclared variable, so the two blocks must be changed together.
        If contribuinte <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        End If
        If sistema <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        End If
        If cadastro <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If
        If ano <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        End If
        If anofinal <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
        End If

        If mes <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        End If
        If parcela <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        End If
        If coddivida <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
        End If
        If codsubdivida <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
        End If

        If ano_certidao <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
        End If
        If numero_certidao <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
        End If
        If cadastrofinal <> "" Then
            daConsulta.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
        End If
        ' The time limit is raised to 120 seconds because an unfiltered query can cover every
        ' contribuinte.
        daConsulta.SelectCommand.CommandTimeout = 120
        daConsulta.Fill(dsConsulta)
        ' The grid is cleared only after the query succeeds. idx below relies on the grid starting
        ' empty, so that idx always equals the index of the row just added.
        FrmConsulta_Valores.GridItens.Rows.Clear()

        For Each drConsulta As DataRow In dsConsulta.Tables(0).Rows


            ' When lancamento is "S", three kinds of rows are skipped. The first is a launch with
            ' parcela above zero, a payment date and no amount paid. The second is a parcela 0
            ' launch with neither amount nor date of payment. The third is any cancelled launch.
            If lancamento = "S" Then
                wkcadastro = drConsulta("seqsistema").ToString

                If IsDBNull(drConsulta("valor_pago")) = True And drConsulta("parcela").ToString > 0 And IsDBNull(drConsulta("pagamento")) = False Then
                    Continue For
                ElseIf IsDBNull(drConsulta("valor_pago")) = True And drConsulta("parcela").ToString = 0 And IsDBNull(drConsulta("pagamento")) = True Then
                    Continue For

                ElseIf IsDBNull(drConsulta("data_cancelamento")) = False Then
                    Continue For
                End If
            End If


            linha = New DataGridViewRow

            ' Independently of lancamento, a parcela 0 launch whose valor_pago is recorded as
            ' exactly zero is never shown. SomarValorGrid and GravaExtrato apply a matching
            ' exclusion to rows showing "0,00" paid with parcela 0.
            If IsDBNull(drConsulta("valor_pago")) = False Then
                If drConsulta("valor_pago") = 0 And drConsulta("parcela").ToString = 0 Then

                    Continue For

                End If
            End If
            If IsDBNull(drConsulta("valor_cancelado")) = False Then
                wkValor_Cancelado = drConsulta("valor_cancelado").ToString
            Else
                wkValor_Cancelado = 0
            End If
            If IsDBNull(drConsulta("valor")) = False Then
                wkValor = drConsulta("valor").ToString
            Else
                wkValor = 0
            End If
            If IsDBNull(drConsulta("data_inscricao_divida")) = False Then
                wkdataDIvida = drConsulta("data_inscricao_divida").ToString

            Else
                wkdataDIvida = ""
            End If
            ' tipo_baixa "0" is shown as "manual" and "2" as "Dam - manual". Any other non-null
            ' code shows as "importação", and a null code shows as empty.
            If IsDBNull(drConsulta("tipo_baixa")) = False Then
                If drConsulta("tipo_baixa").ToString = "0" Then
                    wkTipobaixa = "manual"
                Else
                    If drConsulta("tipo_baixa").ToString = "2" Then
                        wkTipobaixa = "Dam - manual"
                    Else
                        wkTipobaixa = "importação"
                    End If

                End If
            Else
                wkTipobaixa = ""

            End If


            ' The value shown and used for the update is the launch value minus any cancelled
            ' part. For example, valor 150 with valor_cancelado 50 gives 100.
            wkValor = wkValor - wkValor_Cancelado
            wkValorCorrigido = 0
            wkCorrecao = 0
            wkMulta = 0
            wkJuros = 0
            ' Interest is computed only for open launches, meaning no payment date and parcela
            ' above zero, or for every row when Receber is set. Paid rows keep wkValorCorrigido
            ' and the charges at 0.
            If Receber = True Or (IsDBNull(drConsulta("pagamento")) = True And drConsulta("parcela") > 0) Then

                wkVenc = drConsulta("vencimento").ToString
                ' Nothing is added when the reference date Pagamento is on or before the due date.
                ' In that case the corrected value equals the net value.
                If Pagamento > wkVenc Then
                    If chcorrecao Then
                        wkCorrecao = objGeral.CalculaCorrecao(wkVenc, Pagamento, wkValor)
                        wkValorCorrigido = wkValor + wkCorrecao
                    Else
                        wkValorCorrigido = wkValor
                    End If

                    ' Days late are counted in calendar days from the due date to Pagamento, for
                    ' example 10 when the due date is the 5th and Pagamento is the 15th of the
                    ' same month.
                    wkdiasmulta = DateDiff(DateInterval.Day, wkVenc, Pagamento)
                    ' Weekday returns 1 for Sunday and 7 for Saturday. A due date on a weekend
                    ' that is paid within two days loses those weekend days. A Saturday due date
                    ' paid on Monday goes from 2 days to 0. A Sunday due date paid on Monday goes
                    ' from 1 day to 0.
                    If wkdiasmulta <= 2 Then
                        Dim diasemana As Integer = Weekday(wkVenc)
                        If diasemana = 1 Or diasemana = 7 Then
                            If diasemana = 1 Then
                                wkdiasmulta = wkdiasmulta - 1
                            End If
                            If diasemana = 7 Then
                                wkdiasmulta = wkdiasmulta - 2
                            End If

                        End If
                    End If
                    If chmulta Then
                        ' The multa is applied on the corrected value. The plain net value and the
                        ' date of inscription in dívida ativa are also passed, so the calculator
                        ' can take them into account.
                        wkMulta = objGeral.CalculaMulta(wkVenc, Pagamento, wkValorCorrigido, wkdiasmulta, wkdataDIvida, 0, wkValor)

                    Else
                        wkMulta = 0
                    End If

                    wkValorCorrigido = wkValorCorrigido + wkMulta
                    If chjuros Then
                        ' If the first character of WkAcumulaMulta is "1", juros are computed on
                        ' the value without the multa. For example, with 100 corrected to 102 and
                        ' a multa of 2.04, the juros base is 102 in that case and 104.04
                        ' otherwise. Either way, the juros are then added to the total that
                        ' already includes the multa.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wkJuros = objGeral.CalculaJuros(wkVenc, Pagamento, wkValorCorrigido - wkMulta, wkdiasmulta, wkdataDIvida, 0)
                        Else
                            wkJuros = objGeral.CalculaJuros(wkVenc, Pagamento, wkValorCorrigido, wkdiasmulta, wkdataDIvida, 0)
                        End If

                    Else
                        wkJuros = 0

                    End If
                    wkValorCorrigido = wkValorCorrigido + wkJuros
                Else
                    wkdiasmulta = 0
                    wkCorrecao = 0
                    wkMulta = 0
                    wkJuros = 0
                    wkValorCorrigido = wkValor

                End If

                ' A parcelamento discount is added back to both the juros and the corrected value
                ' when VerificaCancelamentoDesconto answers "S" for the reference date. For
                ' example, a discount of 30 on a corrected 200 gives 230 and adds 30 to the juros
                ' column.
                If IsDBNull(drConsulta("desconto")) = False Then
                    If drConsulta("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(drConsulta("sistema"), drConsulta("seqsistema"), drConsulta("cddivida"), drConsulta("cdsubdivida"), Pagamento) = "S" Then

                            wkJuros += drConsulta("desconto")
                            wkValorCorrigido += drConsulta("desconto")
                        End If

                    End If
                End If

            End If

            ' Cells are added by position, so their order must match the columns of GridItens.
            ' SomarValorGrid and GravaExtrato read these same cells back by column name. Every row
            ' starts selected, so the totals initially include everything shown.
            cell1 = New DataGridViewCheckBoxCell
            cell1.Value = True
            linha.Cells.Add(cell1)
            cell2 = New DataGridViewTextBoxCell
            cell2.Value = drConsulta("contribuinte").ToString
            linha.Cells.Add(cell2)

            cell3 = New DataGridViewTextBoxCell
            cell3.Value = drConsulta("sistema").ToString
            linha.Cells.Add(cell3)


            cell4 = New DataGridViewTextBoxCell
            cell4.Value = drConsulta("seqsistema").ToString
            linha.Cells.Add(cell4)

            cell5 = New DataGridViewTextBoxCell
            cell5.Value = drConsulta("ano").ToString
            linha.Cells.Add(cell5)

            cell6 = New DataGridViewTextBoxCell
            cell6.Value = drConsulta("mes").ToString
            linha.Cells.Add(cell6)

            cell7 = New DataGridViewTextBoxCell
            cell7.Value = drConsulta("parcela").ToString
            linha.Cells.Add(cell7)

            cell8 = New DataGridViewTextBoxCell
            cell8.Value = drConsulta("cddivida").ToString
            linha.Cells.Add(cell8)

            cell9 = New DataGridViewTextBoxCell
            cell9.Value = drConsulta("cdsubdivida").ToString
            linha.Cells.Add(cell9)
            cell10 = New DataGridViewTextBoxCell
            ' The value column holds the net value after cancellation, not the raw launch value.
            cell10.Value = wkValor
            linha.Cells.Add(cell10)
            cell11 = New DataGridViewTextBoxCell
            cell11.Value = drConsulta("vencimento").ToString
            linha.Cells.Add(cell11)
            cell12 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("valor_pago")) = False Then
                cell12.Value = drConsulta("valor_pago").ToString
            Else
                ' An unpaid row shows the text "0,00". SomarValorGrid and GravaExtrato compare
                ' against that exact text.
                cell12.Value = "0,00"
            End If

            linha.Cells.Add(cell12)
            cell13 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("pagamento")) = False Then
                cell13.Value = drConsulta("pagamento").ToString
            Else
                cell13.Value = ""
            End If
            linha.Cells.Add(cell13)
            cell14 = New DataGridViewTextBoxCell
            ' Zero for rows that are not open, because the correction block did not run for them.
            cell14.Value = wkValorCorrigido
            linha.Cells.Add(cell14)
            cell15 = New DataGridViewTextBoxCell


            If IsDBNull(drConsulta("data_inscricao_divida")) = False Then
                cell15.Value = drConsulta("data_inscricao_divida").ToString
            Else
                cell15.Value = ""
            End If

            linha.Cells.Add(cell15)
            cell16 = New DataGridViewTextBoxCell
            ' The parcelamento date is shown only for launches that are not cancelled.
            ' GravaExtrato treats a non-empty value here as "Parcelado".
            If IsDBNull(drConsulta("data_parcelamento")) = False And IsDBNull(drConsulta("data_cancelamento")) = True Then
                cell16.Value = drConsulta("data_parcelamento").ToString
            Else
                cell16.Value = ""
            End If

            linha.Cells.Add(cell16)
            cell17 = New DataGridViewTextBoxCell
            cell17.Value = drConsulta("nossonumero").ToString

            linha.Cells.Add(cell17)
            cell18 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("data_cancelamento")) = False Then
                cell18.Value = drConsulta("data_cancelamento").ToString
            Else
                cell18.Value = ""
            End If

            linha.Cells.Add(cell18)
            cell19 = New DataGridViewTextBoxCell

            If IsDBNull(drConsulta("numero_certidao")) = False Then
                cell19.Value = drConsulta("numero_certidao").ToString
            Else
                cell19.Value = ""
            End If

            linha.Cells.Add(cell19)
            cell20 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("najuizamento")) = False Then
                cell20.Value = drConsulta("najuizamento").ToString
            Else
                cell20.Value = ""
            End If
            linha.Cells.Add(cell20)
            cell21 = New DataGridViewTextBoxCell
            cell21.Value = wkTipobaixa
            linha.Cells.Add(cell21)
            cell22 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("data_inclusao_divida")) = False Then
                cell22.Value = drConsulta("data_inclusao_divida").ToString
            Else
                cell22.Value = ""
            End If

            linha.Cells.Add(cell22)
            cell23 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("numero_certidao")) = False Then
                ' The certidão is shown as ano/numero. GravaExtrato copies this text into the
                ' certidao field of the statement.
                cell23.Value = drConsulta("ano_Certidao").ToString & "/" & drConsulta("numero_Certidao").ToString
            Else
                cell23.Value = ""
            End If
            linha.Cells.Add(cell23)
            cell24 = New DataGridViewTextBoxCell
            cell24.Value = drConsulta("data_credito").ToString

            linha.Cells.Add(cell24)
            cell25 = New DataGridViewTextBoxCell
            cell25.Value = drConsulta("id_banco_baixa").ToString

            linha.Cells.Add(cell25)
            cell26 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("valor_desconto")) = False Then
                cell26.Value = drConsulta("valor_desconto").ToString
            Else
                cell26.Value = 0
            End If
            linha.Cells.Add(cell26)
            cell27 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("valor_correcao")) = False Then
                ' The stored correction text is converted to a number and added to the correction
                ' just computed. For example, a stored 5,00 plus a computed 3 shows 8. Multa and
                ' juros in the next two cells follow the same rule.
                cell27.Value = drConsulta("valor_correcao").ToString + wkCorrecao
            Else
                cell27.Value = 0 + wkCorrecao
            End If
            linha.Cells.Add(cell27)
            cell28 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("valor_multa")) = False Then
                cell28.Value = drConsulta("valor_multa").ToString + wkMulta
            Else
                cell28.Value = 0 + wkMulta

            End If


            linha.Cells.Add(cell28)

            Dim cell29 As DataGridViewCell
            cell29 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("valor_juros")) = False Then
                cell29.Value = drConsulta("valor_juros").ToString + wkJuros
            Else
                cell29.Value = 0 + wkJuros

            End If

            linha.Cells.Add(cell29)

            Dim cell30 As DataGridViewCell
            cell30 = New DataGridViewTextBoxCell
            If IsDBNull(drConsulta("valor_outros")) = False Then
                cell30.Value = drConsulta("valor_outros").ToString
            Else
                cell30.Value = 0
            End If
            linha.Cells.Add(cell30)

            FrmConsulta_Valores.GridItens.Rows.Add(linha)
            ' Lets the form repaint and react between rows while a large result is being loaded.
            My.Application.DoEvents()
            ' Background colours are applied in a fixed order, and each later test overrides the
            ' earlier one. A row starts as dívida ativa or exercise debt, then becomes
            ' parcelamento if cddivida > 0, then CDA if it has a certidão number, and finally
            ' ajuizamento if it belongs to a process.
            If IsDBNull(drConsulta("data_inscricao_divida")) = False Then
                FrmConsulta_Valores.GridItens.Rows(idx).DefaultCellStyle.BackColor = cor_DividaAtiva
            Else
                FrmConsulta_Valores.GridItens.Rows(idx).DefaultCellStyle.BackColor = cor_DividaExercicio
            End If
            If drConsulta("cddivida") > 0 Then
                FrmConsulta_Valores.GridItens.Rows(idx).DefaultCellStyle.BackColor = cor_Parcelamento
            End If


            ' Cancelled launches are struck through using the grid's default font family and size,
            ' so they stay visible but marked.
            If IsDBNull(drConsulta("data_cancelamento")) = False Then
                Dim fnt As Font = FrmConsulta_Valores.GridItens.DefaultCellStyle.Font
                FrmConsulta_Valores.GridItens.Rows(idx).DefaultCellStyle.Font =
                New Font(fnt.Name, fnt.Size, FontStyle.Strikeout)
            End If
            If IsDBNull(drConsulta("numero_certidao")) = False Then
                FrmConsulta_Valores.GridItens.Rows(idx).DefaultCellStyle.BackColor = cor_CDA
            End If
            If IsDBNull(drConsulta("najuizamento")) = False Then
                FrmConsulta_Valores.GridItens.Rows(idx).DefaultCellStyle.BackColor = cor_ajuizamento
            End If

            idx += 1
            linha = Nothing
        Next
        SomarValorGrid()

    End Sub


    ''' <summary>
    ''' Recomputes the three totals from the selected rows only. It skips rows that show "0,00" paid
    ''' with parcela 0, which is the same exclusion GravaExtrato uses. The cell values are summed
    ''' through late-bound conversion from their text. For example, two selected rows with valor 100
    ''' and 50 and corrigido 110 and 50 give 150,00 and 160,00.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim WkSomaValor As Decimal = 0
        Dim WkSomaValorPago As Decimal = 0
        Dim WkSomaValorCorrigido As Decimal = 0
        For Each linha As DataGridViewRow In FrmConsulta_Valores.GridItens.Rows
            If linha.Cells("seleciona").Value = True Then
                If linha.Cells("valor_pago").Value = "0,00" And linha.Cells("parcela").Value = 0 Then
                Else

                    WkSomaValor = WkSomaValor + linha.Cells("valor").Value
                    WkSomaValorCorrigido = WkSomaValorCorrigido + linha.Cells("corrigido").Value
                    WkSomaValorPago = WkSomaValorPago + linha.Cells("valor_pago").Value
                End If
            End If
        Next
        ' The totals are formatted with two decimals in the current culture, matching the "0,00"
        ' text that the Limpar methods put in these boxes.
        FrmConsulta_Valores.TxtValor.Text = FormatNumber(WkSomaValor, 2)
        FrmConsulta_Valores.TxtValorPago.Text = FormatNumber(WkSomaValorPago, 2)
        FrmConsulta_Valores.TxtValorCorrigido.Text = FormatNumber(WkSomaValorCorrigido, 2)

    End Sub
    ''' <summary>
    ''' Writes one tb_consulta_debito row for each selected grid row and stamps all of them with the
    ''' same codigo_geracao. That code is returned so the caller can find the batch. The situation
    ''' text, address and compromissário are worked out for each row, and atualizado is stored as
    ''' the date the values were updated to. Any exception stops the loop and returns "Erro". Rows
    ''' inserted before the failure stay in the table.
    ''' </summary>
    Public Function GravaExtrato(atualizado As Date)
        Dim wkcont As Integer = 0
        Dim wksist As Integer = 0
        Dim wkseq As Double = 0
        Dim wkano As Integer = 0
        Dim wkmes As Integer = 0
        Dim wkparc As Integer = 0
        Dim wkdiv As Integer = 0
        Dim wksub As Integer = 0
        Dim wkvalor As Decimal = 0
        Dim wkvenc As Date
        Dim wknomediv As String = ""
        Dim wkdesconto As Decimal = 0
        Dim wkcorrecao As Decimal = 0
        Dim wkmulta As Decimal = 0
        Dim wkjuros As Decimal = 0
        Dim wkoutros As Decimal = 0
        Dim wkcorrigido As Decimal = 0
        Dim wkpagamento As String
        Dim wkvalorpago As Decimal = 0
        Dim wkparcelamento As String = ""
        Dim wkcancelado As String = ""
        Dim wklocalizacao As String = ""
        Dim wkajuizamento As String = ""
        Dim wkcertidao As String = ""
        Dim wkcodigo_geracao As Integer = 0
        Dim wkcompromissario As String = ""
        Dim random As New Random
        ' random.Next(999) gives a number from 0 to 998. It is the only value that ties the rows
        ' of this call together, besides the usuario column.
        wkcodigo_geracao = random.Next(999)
        Try
            For Each linha As DataGridViewRow In FrmConsulta_Valores.GridItens.Rows
                wkcancelado = ""
                wklocalizacao = ""
                wkcompromissario = ""
                If linha.Cells("seleciona").Value = True Then
                    ' The same rows that SomarValorGrid leaves out of the totals are left out of
                    ' the statement.
                    If linha.Cells("valor_pago").Value = "0,00" And linha.Cells("parcela").Value = 0 Then
                    Else
                        wkcont = linha.Cells("contribuinte").Value
                        wksist = linha.Cells("sistema").Value
                        wkseq = linha.Cells("cadastro").Value
                        wkano = linha.Cells("ano").Value
                        wkmes = linha.Cells("mes").Value
                        wkparc = linha.Cells("parcela").Value
                        wkdiv = linha.Cells("cddivida").Value
                        wksub = linha.Cells("cdsubdivida").Value
                        wkvalor = linha.Cells("valor").Value
                        ' The grid cells hold text. These assignments depend on late-bound
                        ' conversion to Integer, Double, Decimal and Date, so a cell holding text
                        ' that is not numeric, or not a date, throws and ends the call with
                        ' "Erro".
                        wkvenc = linha.Cells("vencimento").Value
                        wknomediv = linha.Cells("divida").Value
                        wkdesconto = linha.Cells("valor_desconto").Value
                        wkcorrecao = linha.Cells("valor_correcao").Value
                        wkmulta = linha.Cells("valor_multa").Value
                        wkjuros = linha.Cells("valor_juros").Value
                        wkoutros = linha.Cells("valor_outros").Value
                        wkcorrigido = linha.Cells("corrigido").Value
                        wkpagamento = linha.Cells("pagamento").Value
                        wkvalorpago = linha.Cells("valor_pago").Value
                        ' Only the first ten characters of the parcelamento date text are kept,
                        ' which matches the VarChar(10) parameter used later.
                        wkparcelamento = Mid(linha.Cells("parcelamento").Value, 1, 10)
                        wkajuizamento = linha.Cells("najuizamento").Value
                        wkcertidao = linha.Cells("certidao").Value


                        ' The situation is decided by a chain of tests in which each later match
                        ' overrides the earlier ones. The order is cancelled, parcelled, paid with
                        ' an amount, no payment date, and finally ajuizado, which wins over
                        ' everything. For example, a row with a parcelamento date, a payment date
                        ' and 50 paid ends as "Pago".
                        If linha.Cells("cancelada").Value <> "" Then
                            wkcancelado = "Cancelado"
                        End If
                        ' When WkCodFirma equals 145, a cancelled launch is labelled "Transferido
                        ' p/ Dívida At." and given a fixed payment date. That date keeps the later
                        ' "em Débito" test from replacing the label, unless a parcelamento date or
                        ' an amount paid changes it again.
                        If WkCodFirma = 145 And wkcancelado = "Cancelado" Then
                            wkcancelado = "Transferido p/ Dívida At."
                            wkpagamento = "1900-01-01"
                        End If
                        If wkparcelamento <> "" Then
                            wkcancelado = "Parcelado"
                        End If
                        If wkpagamento <> "" And wkvalorpago > 0 Then
                            wkcancelado = "Pago"

                        End If
                        If wkpagamento = "" Then
                            wkcancelado = "em Débito"
                        End If
                        If wkajuizamento <> "" Then
                            wkcancelado = "AJUIZADO"
                        End If

                        ' The address text depends on the sistema. Sistema 1 is read from
                        ' tb_cadlig_agua, 2 from tb_cadastro_iptu for the current exercise, 3 and
                        ' 4 from tb_cadastro_fiscal, and 5 from tb_cadastro_estrada. Other
                        ' sistemas get an empty address. Only the first matching row is used.
                        If wksist = 1 Then
                            Dim dsagua As New DataSet
                            Dim drrvagua As DataRow
                            Dim daagua As New SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                            With daagua.SelectCommand
                                .Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                                .Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wkseq
                            End With

                            daagua.Fill(dsagua)
                            If dsagua.Tables(0).Rows.Count > 0 Then
                                drrvagua = dsagua.Tables(0).Rows(0)

                                wklocalizacao = drrvagua("cod_logradouro").ToString & "-" & drrvagua("nome").ToString & ", N.º " & drrvagua("numero").ToString & "   Bairro: " & drrvagua("bairro").ToString & "   Compl: " & drrvagua("complemento").ToString

                            End If
                            dsagua = Nothing
                            drrvagua = Nothing
                            daagua = Nothing


                        End If
                        If wksist = 2 Then
                            Dim dsiptu As New DataSet
                            Dim drrviptu As DataRow
                            Dim daiptu As New SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario,tb_cadastro_iptu.codigocompromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                            With daiptu.SelectCommand
                                .Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                                .Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wkseq
                            End With

                            daiptu.Fill(dsiptu)
                            If dsiptu.Tables(0).Rows.Count > 0 Then
                                drrviptu = dsiptu.Tables(0).Rows(0)
                                wklocalizacao = drrviptu("codigo_logradouro").ToString & "-" & drrviptu("nome").ToString & ", N.º " & drrviptu("numero").ToString & "   Bairro: " & drrviptu("bairro").ToString & "  Quadra: " & drrviptu("quadra").ToString & " Lote Escr.:" & drrviptu("lote_escritura").ToString & "  Inscr.: " & drrviptu("lote_inscricao").ToString & "   Compl: " & drrviptu("complemento").ToString
                                ' The free-text compromissário is used unless a
                                ' codigocompromissario is set. In that case the contribuinte's
                                ' name and document from BuscaCompromissario replace it when
                                ' that taxpayer is found.
                                If IsDBNull(drrviptu("compromissario")) Then
                                    wkcompromissario = ""
                                Else
                                    wkcompromissario = drrviptu("compromissario").ToString
                                End If

                                If IsDBNull(drrviptu("codigocompromissario")) = False Then
                                    Dim wkbuscacomp As String = BuscaCompromissario(drrviptu("codigocompromissario"))
                                    If wkbuscacomp <> "Erro" Then
                                        wkcompromissario = wkbuscacomp
                                    End If
                                End If


                            End If
                            dsiptu = Nothing
                            drrviptu = Nothing
                            daiptu = Nothing


                        End If

                        If wksist = 3 Or wksist = 4 Then
                            Dim dsfiscal As New DataSet
                            Dim drrvfiscal As DataRow
                            Dim dafiscal As New SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.complemento,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                            With dafiscal.SelectCommand

                                .Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wkseq
                            End With

                            dafiscal.Fill(dsfiscal)
                            If dsfiscal.Tables(0).Rows.Count > 0 Then
                                drrvfiscal = dsfiscal.Tables(0).Rows(0)

                                wklocalizacao = drrvfiscal("logradouro").ToString & "-" & drrvfiscal("nome").ToString & ", N.º " & drrvfiscal("numero").ToString & "   Bairro: " & drrvfiscal("bairro").ToString & "   Compl: " & drrvfiscal("complemento").ToString
                            End If
                            dsfiscal = Nothing
                            drrvfiscal = Nothing
                            dafiscal = Nothing

                        End If

                        If wksist = 5 Then
                            Dim dsestrada As New DataSet
                            Dim drrvestrada As DataRow
                            Dim daestrada As New SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                            With daestrada.SelectCommand

                                .Parameters.Add("@cadastro", SqlDbType.BigInt).Value = wkseq
                            End With

                            daestrada.Fill(dsestrada)
                            If dsestrada.Tables(0).Rows.Count > 0 Then
                                drrvestrada = dsestrada.Tables(0).Rows(0)

                                wklocalizacao = drrvestrada("nome_propriedade").ToString & "-" & drrvestrada("localizacao").ToString
                            End If
                            dsestrada = Nothing
                            drrvestrada = Nothing
                            daestrada = Nothing

                        End If

                        Dim cm As New SqlCommand("", conn)
                        cm.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao,certidao,compromissario,desconto,inscricao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao,@certidao,@compromissario,@desconto,@inscricao)"

                        ' The row is tagged with the current user, so DeletaDados can later remove
                        ' everything this user generated.
                        cm.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                        cm.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = wkcodigo_geracao
                        cm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = wkcont
                        cm.Parameters.Add("@sistema", SqlDbType.Int).Value = wksist
                        cm.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wkseq
                        cm.Parameters.Add("@ano", SqlDbType.Int).Value = wkano
                        cm.Parameters.Add("@mes", SqlDbType.Int).Value = wkmes
                        cm.Parameters.Add("@parcela", SqlDbType.Int).Value = wkparc
                        cm.Parameters.Add("@cddivida", SqlDbType.Int).Value = wkdiv
                        cm.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = wksub
                        cm.Parameters.Add("@vencimento", SqlDbType.Date).Value = wkvenc
                        cm.Parameters.Add("@valor", SqlDbType.Decimal).Value = wkvalor
                        cm.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wkcorrecao
                        cm.Parameters.Add("@multa", SqlDbType.Decimal).Value = wkmulta
                        ' juros and valor_outros from the grid are stored together in the single
                        ' juros column.
                        cm.Parameters.Add("@juros", SqlDbType.Decimal).Value = wkjuros + wkoutros
                        cm.Parameters.Add("@desconto", SqlDbType.Decimal).Value = wkdesconto
                        cm.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = wkcorrigido
                        cm.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = wklocalizacao
                        cm.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                        cm.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = wkvalorpago
                        ' An empty payment text is stored as a database null. Otherwise the text
                        ' is converted to a date.
                        If wkpagamento <> "" Then
                            cm.Parameters.Add("@pagamento", SqlDbType.Date).Value = wkpagamento
                        Else
                            cm.Parameters.Add("@pagamento", SqlDbType.Date).Value = DBNull.Value
                        End If

                        cm.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = wkparcelamento
                        cm.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = wkcancelado
                        cm.Parameters.Add("@certidao", SqlDbType.VarChar, 20).Value = wkcertidao
                        cm.Parameters.Add("@compromissario", SqlDbType.VarChar, 50).Value = wkcompromissario
                        cm.Parameters.Add("@inscricao", SqlDbType.VarChar, 10).Value = wknomediv

                        ' The connection is opened for each insert and closed right after it, so
                        ' each row is written on its own.
                        If conn.State = ConnectionState.Closed Then
                            conn.Open()
                        End If
                        cm.ExecuteNonQuery()
                        conn.Close()
                        cm = Nothing

                    End If
                End If
                ' Keeps the form responsive while many rows are inserted.
                My.Application.DoEvents()
            Next
            Return wkcodigo_geracao
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function

    ''' <summary>
    ''' Builds a display text with the contribuinte's name followed by " CPF\CNPJ: " and the
    ''' document. The cpf is used when present and not empty, and the CNPJ otherwise. A code that
    ''' does not exist makes Rows(0) throw, and that exception is turned into the return value
    ''' "Erro".
    ''' </summary>
    Public Function BuscaCompromissario(Contribuinte As Double)
        Try
            Dim Wknome As String = ""
            Dim dsRecCompromissario As New DataSet
            Dim drRecCompromissario As DataRow
            Dim daRecCompromissario As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            With daRecCompromissario.SelectCommand
                .Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            End With
            daRecCompromissario.Fill(dsRecCompromissario)

            drRecCompromissario = dsRecCompromissario.Tables(0).Rows(0)
            If IsDBNull(drRecCompromissario("nome")) = False Then
                Wknome = drRecCompromissario("nome").ToString
            End If
            If IsDBNull(drRecCompromissario("cpf")) = False AndAlso drRecCompromissario("cpf") <> "" Then
                Wknome += " CPF\CNPJ: " & drRecCompromissario("cpf").ToString
            Else
                If IsDBNull(drRecCompromissario("CNPJ")) = False Then
                    Wknome += " CPF\CNPJ: " & drRecCompromissario("CNPJ").ToString
                End If
            End If

            dsRecCompromissario = Nothing
            drRecCompromissario = Nothing
            daRecCompromissario = Nothing
            Return Wknome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Removes every tb_consulta_debito row of the given user, whatever their codigo_geracao, so
    ''' any earlier statement batches of that user are lost. The id is put straight into the SQL
    ''' text, and the connection is closed afterwards as in the other direct commands.
    ''' </summary>
    Public Sub DeletaDados(id_usuario As Integer)
        Dim cm As New SqlCommand("", conn)
        cm.CommandText = "delete from tb_consulta_debito WHERE usuario = " & id_usuario
        cm.Connection = conn


        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If

        cm.ExecuteNonQuery()

        conn.Close()
    End Sub

End Class
