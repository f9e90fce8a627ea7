''' <summary>
''' Backs the FrmConsulta_Valores debt query form. It fills the combo lists, runs a filtered query
''' over tb_cadastro_financeiro and works out late charges for open installments. It then fills
''' GridItens with one colored row per installment. SomarValorGrid recomputes the total boxes
''' whenever rows are loaded or the checkboxes are changed in bulk, reading cells by the column
''' names that match the positional order ConsultaDivida writes. GravaExtrato then copies the
''' checked rows into tb_consulta_debito under a random batch code, with address and status text, so
''' the grid must be filled first. All database work goes through the shared connection conn and
''' globals such as WkExercicio and WkUsuarioAgua. The detail methods fill DataGridDetalhes or
''' TxtDescricao for a single selected record.
''' </summary>
Public Class dbConsulta_Valores
    ''' <summary>
    ''' objGeral supplies the correction, fine, interest and discount-cancellation calculations that
    ''' ConsultaDivida applies to each open installment. One instance is created per object and
    ''' reused for every row.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' objCor provides the key/value color table that ConsultaDivida reads at the start of each
    ''' query.
    ''' </summary>
    Protected objCor As New dbConfigCores

    ''' <summary>
    ''' Returns the contribuinte code for one record, or 0 when no row matches. For sistema 2 the
    ''' owner comes from tb_cadastro_iptu for the current WkExercicio, so the same cadastro can give
    ''' another owner in another exercise. Any other sistema is looked up in tb_cadastro_financeiro
    ''' by sistema and seqsistema. When several rows match, only the first is used. The return type
    ''' is undeclared, so callers receive the Integer as Object.
    ''' </summary>
    Public Function BuscaContribuinteCadastro(ByVal sistema As Integer, ByVal seqsistema As Double)
        Dim Contribuinte As Integer = 0
        Dim Retorno As New DataSet
        Dim cmd As SqlClient.SqlDataAdapter
        Dim endereco_localizacao As String = ""

        If sistema = 2 Then
            cmd = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
            cmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = CDbl(seqsistema)
        Else

            cmd = New SqlClient.SqlDataAdapter("Select contribuinte from tb_cadastro_financeiro where sistema = @sistema and seqsistema = @seqsistema", conn)
            cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = CDbl(seqsistema)
        End If
        ' Fill opens and closes conn itself when it is closed, so no explicit Open is needed. The
        ' result is always in Tables(0), which may be empty.
        cmd.Fill(Retorno)
        If Retorno.Tables(0).Rows.Count > 0 Then
            Dim rwRow As DataRow
            rwRow = Retorno.Tables(0).Rows(0)
            ' The text is converted to Integer on assignment. A null contribuinte becomes empty
            ' text, which cannot be converted and throws.
            Contribuinte = rwRow("contribuinte").ToString()
        End If
        Return Contribuinte
    End Function

    ''' <summary>
    ''' Sets the "seleciona" checkbox of every grid row to opcao, then recomputes the totals.
    ''' SomarValorGrid counts only checked rows, so without the final call the total boxes would
    ''' still reflect the previous selection.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each Row As DataGridViewRow In FrmConsulta_Valores.GridItens.Rows

            If opcao = True Then
                Row.Cells("seleciona").Value = True
            Else
                Row.Cells("seleciona").Value = False
            End If
        Next
        Call SomarValorGrid()

    End Sub


    ''' <summary>
    ''' Resets every filter and result on the form to its start state. The sistema combo goes back
    ''' to 1 for users with WkUsuarioAgua = "Sim", which matches AlimentaSistema: it offers those
    ''' users only codes 1 and 6. Other users get no selection. The three money boxes return to the
    ''' text "0,00", and both grids are emptied.
    ''' </summary>
    Public Sub Limpar()

        FrmConsulta_Valores.TxtConsulta.Text = ""
        FrmConsulta_Valores.TxtContribuinte.Text = ""
        FrmConsulta_Valores.TxtVencimento.Value = Now
        FrmConsulta_Valores.CmbContribuinte.SelectedValue = -1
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
    ''' A lighter reset that clears only the due date, period, installment and debt-code filters,
    ''' the money boxes and both grids. The contribuinte, cadastro, sistema and certificate filters
    ''' are kept, so the same record can be queried again with other criteria.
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
    ''' Lists in DataGridDetalhes the tributo items of one installment, identified by the full
    ''' seven-part key. Items with data_cancelamento set are left out. Each grid row gets three
    ''' cells in this order: the tributo code, its description from BuscaTributo, and the item value
    ''' as text.
    ''' </summary>
    Public Sub AlimentaDetalhes(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim retorno As New DataSet
        Dim cmd As SqlClient.SqlDataAdapter
        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()
        cmd = New SqlClient.SqlDataAdapter("Select tributo,valor from tb_cadastro_financeiro_seq where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and mes=@mes and parcela = @parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida and data_cancelamento is null", conn)
        cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = CDbl(seqsistema)
        cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
        cmd.Fill(retorno)

        FrmConsulta_Valores.DataGridDetalhes.Rows.Clear()

        For Each row As DataRow In retorno.Tables(0).Rows
            Dim rowGrid As New DataGridViewRow
            Dim cCelula1 As DataGridViewCell
            Dim cCelula2 As DataGridViewCell
            Dim Celula3 As DataGridViewCell

            cCelula1 = New DataGridViewTextBoxCell
            cCelula1.Value = row.Item("tributo").ToString
            rowGrid.Cells.Add(cCelula1)

            cCelula2 = New DataGridViewTextBoxCell
            ' BuscaTributo runs its own command on conn and closes it afterwards. This works
            ' inside the loop because Fill has already finished and the rows are in memory. The
            ' lookup uses WkExercicio, not the installment's ano, so a tributo without an entry
            ' for the current exercise shows an empty cell.
            cCelula2.Value = BuscaTributo(WkExercicio, sistema, CInt(row.Item("tributo").ToString))
            rowGrid.Cells.Add(cCelula2)

            Celula3 = New DataGridViewTextBoxCell
            Celula3.Value = row.Item("valor").ToString
            rowGrid.Cells.Add(Celula3)

            FrmConsulta_Valores.DataGridDetalhes.Rows.Add(rowGrid)
            rowGrid = Nothing
        Next row
    End Sub


    ''' <summary>
    ''' Shows in TxtDescricao the escrituração record whose id equals seqsistema. The first line
    ''' holds type, issue date and note number, followed by the observations when they are present.
    ''' Each row replaces the text instead of appending to it, so with several rows only the last
    ''' one is shown. With no rows, TxtDescricao keeps its previous content.
    ''' </summary>
    Public Sub AlimentaDetalhesEscrituracao(ByVal seqsistema As Double)

        Dim retorno As New DataSet
        Dim cmd As SqlClient.SqlDataAdapter
        Dim inscrretorno As String = ""
        cmd = New SqlClient.SqlDataAdapter("Select * from tb_notaeletronica_escrituracao where id=@seqsistema", conn)
        cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = CDbl(seqsistema)

        cmd.Fill(retorno)
        If retorno.Tables(0).Rows.Count > 0 Then

            For Each row As DataRow In retorno.Tables(0).Rows

                ' Chr(13) & Chr(10) is a Windows line break, so the observations begin on a second
                ' line.
                inscrretorno = "Tipo: " & row.Item("tipo") & " Emissão: " & row.Item("data_emissao") & " Nota: " & row.Item("numero_nota") & Chr(13) & Chr(10)
                If Not IsDBNull(row.Item("observacoes")) Then
                    inscrretorno = inscrretorno & row.Item("observacoes")
                End If
            Next
            FrmConsulta_Valores.TxtDescricao.Text = inscrretorno
        End If
    End Sub
    ''' <summary>
    ''' Shows the descricao of the receitas diversas guide whose numero_guia equals seqsistema. The
    ''' non-null descriptions of all matching rows are joined with no separator. With no rows,
    ''' TxtDescricao keeps its previous text.
    ''' </summary>
    Public Sub AlimentaDetalhesDiversas(ByVal seqsistema As Double)

        Dim retorno As New DataSet
        Dim cmd As SqlClient.SqlDataAdapter
        Dim inscrretorno As String = ""
        cmd = New SqlClient.SqlDataAdapter("Select descricao from tb_receitas_diversas where numero_guia=@seqsistema", conn)
        cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = CDbl(seqsistema)

        cmd.Fill(retorno)
        If retorno.Tables(0).Rows.Count > 0 Then

            For Each row As DataRow In retorno.Tables(0).Rows

                If Not IsDBNull(row.Item("descricao")) Then
                    inscrretorno = inscrretorno & row.Item("descricao")
                End If
            Next
            FrmConsulta_Valores.TxtDescricao.Text = inscrretorno
        End If
    End Sub

    ''' <summary>
    ''' Shows the observacao text of the tb_inclusao_divida rows that match this seven-part
    ''' installment key. The non-null observations are joined without separators, and nothing
    ''' changes when no row matches.
    ''' </summary>
    Public Sub AlimentaDetalhesInclusao(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer, ByVal parcela As Integer, ByVal cddivida As Integer, ByVal cdsubdivida As Integer)

        Dim retorno As New DataSet
        Dim cmd As SqlClient.SqlDataAdapter
        Dim inscrretorno As String = ""
        cmd = New SqlClient.SqlDataAdapter("Select * from tb_inclusao_divida where sistema = @sistema and seqsistema=@seqsistema and ano = @ano and mes=@mes and parcela = @parcela and cddivida=@cddivida and cdsubdivida=@cdsubdivida", conn)
        cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = CDbl(seqsistema)
        cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        cmd.SelectCommand.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
        cmd.SelectCommand.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida

        cmd.Fill(retorno)
        If retorno.Tables(0).Rows.Count > 0 Then

            For Each row As DataRow In retorno.Tables(0).Rows

                If Not IsDBNull(row.Item("observacao")) Then
                    inscrretorno = inscrretorno & row.Item("observacao")
                End If
            Next
            FrmConsulta_Valores.TxtDescricao.Text = inscrretorno
        End If
    End Sub


    ''' <summary>
    ''' Returns the descricao of a tributo for a given exercise and sistema, or Nothing when no row
    ''' matches, because ExecuteScalar yields Nothing for an empty result. It opens conn only if it
    ''' is closed but always closes it afterwards. A caller that had the connection open therefore
    ''' finds it closed.
    ''' </summary>
    Public Function BuscaTributo(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal Tributo As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim retorno As String
        cmd.CommandText = "Select descricao from tb_tributos where exercicio = @exercicio and sistema = @sistema and tributo = @tributo"
        cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
        cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
        cmd.Parameters.Add("@tributo", SqlDbType.Int).Value = Tributo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        retorno = cmd.ExecuteScalar
        conn.Close()
        Return retorno
    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to every contribuinte without an exclusion date, ordered by name. The
    ''' combo shows nome and uses codigo as SelectedValue, which Limpar resets to -1. A failure
    ''' shows the message in a box and leaves the combo as it was.
    ''' </summary>
    Public Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmConsulta_Valores.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmConsulta_Valores.CmbContribuinte.DisplayMember = "nome"
            FrmConsulta_Valores.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub


    ''' <summary>
    ''' Binds pnParcelamento to tb_sistemas with codigo as the value and the display text "codigo -
    ''' descricao", for example "2 - " followed by the description of code 2. Users with
    ''' WkUsuarioAgua = "Sim" see only codes 1 and 6, and Limpar preselects 1 for them. Errors go to
    ''' a message box.
    ''' </summary>
    Public Sub AlimentaSistema()
        Try
            Dim strSql As String = ""
            If WkUsuarioAgua = "Sim" Then
                ' In SQL Server, a CAST to varchar without a length gives up to 30 characters,
                ' which is enough for a numeric code. The description is cast to varchar(max), so
                ' long text is not cut.
                strSql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas where codigo=1 or codigo=6 order by codigo"
            Else
                strSql = "SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo"
            End If
            Dim da As New SqlClient.SqlDataAdapter(strSql, conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmConsulta_Valores.pnParcelamento.DataSource = ds.Tables(0).DefaultView
            FrmConsulta_Valores.pnParcelamento.DisplayMember = "coluna12"
            FrmConsulta_Valores.pnParcelamento.ValueMember = "codigo"

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Checks whether a contribuinte code exists. It returns "Erro" when the count is 0 and an
    ''' empty string otherwise, so callers test for "Erro" rather than a Boolean. The code is sent
    ''' as a Float parameter, and like BuscaTributo it leaves conn closed.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal codigo As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer
        cmd.CommandText = "Select count(*) from tb_contribuinte where codigo = @codigo"
        cmd.Parameters.Add("@codigo", SqlDbType.Float).Value = codigo
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        retorno = cmd.ExecuteScalar
        conn.Close()
        If retorno = 0 Then
            Return "Erro"
        Else : Return ""
        End If
    End Function


    ''' <summary>
    ''' Runs the debt query for the form and rebuilds GridItens. Each text filter applies only when
    ''' it is non-empty and must hold numeric text, because it is passed into an Int or BigInt
    ''' parameter and converted when the command executes. The Boolean switches add fixed SQL
    ''' conditions. chcorrecao, chmulta and chjuros choose which late charges are computed up to the
    ''' date Pagamento. With lancamento = "S", extra rows are dropped. The method ends by refreshing
    ''' the totals.
    ''' </summary>
    Public Sub ConsultaDivida(ByVal contribuinte As String, ByVal sistema As String, ByVal cadastro As String, ByVal cadastrofinal As String, ByVal ano As String, ByVal anofinal As String, ByVal mes As String, ByVal parcela As String, ByVal coddivida As String, ByVal codsubdivida As String, ByVal Todos As Boolean, ByVal Pago As Boolean, ByVal Receber As Boolean, ByVal Pagamento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean, ByVal ch_divida As Boolean, ByVal ch_parcelamento As Boolean, ByVal ano_certidao As String, ByVal numero_certidao As String, ByVal nCDA As Boolean, ByVal lancamento As String)
        '###-- nCDA = sem CDA

        If sistema = Nothing Then
            ' Comparing a String to Nothing is also true for "", so this turns a Nothing sistema
            ' into "". The later sistema = "" checks then work without a separate null test.
            sistema = ""
        End If
        Dim Retorno As DataSet
        Dim cmd As SqlClient.SqlDataAdapter
        Dim i As Integer = 0
        Dim dias As Integer = 0
        Dim correcao As Decimal = 0.0
        Dim multa As Decimal = 0.0
        Dim juros_mora As Decimal = 0.0
        Dim valorunitario As Decimal = 0.0
        Dim valor_cancelado As Decimal = 0.0
        Dim corrigido As Decimal = 0.0
        Dim Datainscricao As String = ""
        Dim DataParcAjuiz As Date
        Dim observacao As String = ""
        Dim baixados As String = ""
        Dim seqsistemaReceber As Double = 0

        Dim corDivida As System.Drawing.Color
        Dim corDiv_inscrita As System.Drawing.Color
        Dim corParcelamento As System.Drawing.Color
        Dim corNCDA As System.Drawing.Color
        Dim corAjuizamento As System.Drawing.Color

        ' Each color starts as Color.Empty, which leaves rows with the grid's default background.
        ' A color is replaced only by a non-blank value from the matching chave row, read as a
        ' known color name by Color.FromName. Rows with other chave values are ignored.
        Dim DtConsulta As DataTable = objCor.BuscarCores
        corDivida = Color.Empty
        corDiv_inscrita = Color.Empty
        corParcelamento = Color.Empty
        corNCDA = Color.Empty
        corAjuizamento = Color.Empty

        If DtConsulta.Rows.Count > 0 Then
            For Each LinhaDt As DataRow In DtConsulta.Rows
                Select Case LinhaDt("chave")
                    Case "DividaAtiva"
                        If LinhaDt("valor") <> " " And LinhaDt("valor") <> "" Then
                            corDivida = Color.FromName(LinhaDt("valor"))
                        End If
                    Case "DividaExercicio"
                        If LinhaDt("valor") <> " " And LinhaDt("valor") <> "" Then
                            corDiv_inscrita = Color.FromName(LinhaDt("valor"))
                        End If
                    Case "Parcelamento"
                        If LinhaDt("valor") <> " " And LinhaDt("valor") <> "" Then
                            corParcelamento = Color.FromName(LinhaDt("valor"))
                        End If
                    Case "CDA"
                        If LinhaDt("valor") <> " " And LinhaDt("valor") <> "" Then
                            corNCDA = Color.FromName(LinhaDt("valor"))
                        End If
                    Case "Ajuizamento"
                        If LinhaDt("valor") <> " " And LinhaDt("valor") <> "" Then
                            corAjuizamento = Color.FromName(LinhaDt("valor"))
                        End If
                End Select
            Next
        End If


        Retorno = New DataSet
        ' The base query takes every financial row that has a sistema. It joins tb_processo by
        ' certificate year and number, ignoring processes with data_extorno set, then
        ' tb_processo_parcelas on the full installment key and the same najuizamento. Rows without
        ' a process keep a null najuizamento, which later decides the ajuizamento color and the
        ' AJUIZADO status. Each filter below appends an "and" clause, and the order by must be
        ' appended last.
        Dim mySql As String = "Select finan.contribuinte,finan.sistema,finan.seqsistema,finan.ano,finan.mes,finan.parcela,finan.cddivida,finan.cdsubdivida,finan.valor,finan.vencimento,finan.valor_pago,finan.data_inscricao_divida,finan.valor_cancelado,finan.pagamento,finan.data_parcelamento,finan.nossonumero,finan.data_cancelamento,finan.numero_certidao,processo.najuizamento,finan.tipo_baixa,finan.data_inclusao_divida,finan.ano_certidao,finan.data_credito,finan.id_banco_baixa,finan.desconto_parcelamento as desconto,finan.valor_desconto,finan.valor_correcao,finan.valor_multa,finan.valor_juros,finan.valor_outros from tb_cadastro_financeiro as finan left join tb_processo p on finan.ano_certidao = p.ano_certidao and finan.numero_certidao = p.n_certidao and p.data_extorno is null left outer join tb_processo_parcelas as processo on (finan.sistema = processo.sistema and finan.seqsistema=processo.seqsistema and finan.ano=processo.ano and finan.mes=processo.mes and finan.parcela=processo.parcela and finan.cddivida=processo.cddivida and finan.cdsubdivida=processo.cdsubdivida and p.najuizamento = processo.najuizamento) where not finan.sistema is null "
        If Not contribuinte = "" Then
            mySql &= " and finan.contribuinte = @contribuinte"
        End If

        If Not (sistema = "") Then
            mySql &= " and finan.sistema = @sistema"
        End If

        ' With both cadastro and cadastrofinal, these two blocks build an inclusive range; with
        ' only one of them, that one is an exact match. Example: "100" and "200" give seqsistema
        ' >= 100 and <= 200, while "" and "200" give seqsistema = 200.
        If Not (cadastro = "") Then
            If cadastrofinal = "" Then
                mySql &= " and finan.seqsistema = @cadastro"
            Else : mySql &= " and finan.seqsistema >= @cadastro"
            End If
        End If
        If Not (cadastrofinal = "") Then
            If cadastro = "" Then
                mySql &= " and finan.seqsistema = @cadastrofinal"
            Else : mySql &= " and finan.seqsistema <= @cadastrofinal"
            End If
        End If
        'INFORMOU ANO INICIO E ANO FIM
        If Not (ano = "") And Not (anofinal = "") Then
            ' Years follow the same rule as the cadastro pair: both values give an inclusive
            ' range, and a single value gives equality on that year.
            If Not (ano = "") Then
                mySql &= " and finan.ano >= @ano and finan.ano <=@anofinal"
            End If
            'INFORMOU ANO NO INICIO OU NO FIM
        Else
            If Not (ano = "") Then
                mySql &= " and finan.ano = @ano"
            End If
            If Not (anofinal = "") Then
                mySql &= " and finan.ano = @anofinal"
            End If
        End If

        If Not (mes = "") Then
            mySql &= " and finan.mes = @mes"
        End If

        If Not (parcela = "") Then
            mySql &= " and finan.parcela = @parcela"
        End If

        If Not (ano_certidao = "") Then
            mySql &= " and finan.ano_certidao = @ano_certidao"
        End If

        If Not (numero_certidao = "") Then
            mySql &= " and finan.numero_certidao = @numero_certidao"
        End If

        ' nCDA keeps only installments without a certificate, where a missing number may be stored
        ' either as null or as 0.
        If nCDA = True Then
            mySql &= " and (finan.numero_certidao is null or finan.numero_certidao=0)"
        End If

        If Not (coddivida = "") Then
            mySql &= " and finan.cddivida = @coddivida"
        End If

        If Not (codsubdivida = "") Then
            mySql &= " and finan.cdsubdivida = @codsubdivida"
        End If


        ' Pago keeps settled, non-cancelled installments with a positive paid amount. A parcelled
        ' row (data_parcelamento set) qualifies only through that positive valor_pago, so rows
        ' closed by parcelling alone are left out.
        If Pago = True Then
            mySql &= " and not finan.pagamento is null and (finan.data_parcelamento is null  or finan.valor_pago>0) and finan.data_cancelamento is null and finan.valor_pago > 0"
        End If

        ' Receber keeps installments with no payment date and a parcela above 0, so parcela 0 rows
        ' never appear in this view.
        If Receber = True Then
            mySql &= " and finan.pagamento is null and finan.parcela > 0"
        End If
        If ch_divida = True Then
            mySql &= " and not finan.data_inscricao_divida is null"
        End If
        ' ch_parcelamento keeps rows with cddivida above 0, the same test later used to paint a
        ' row with the parcelamento color.
        If ch_parcelamento = True Then
            mySql &= " and finan.cddivida > 0"
        End If
        ' The ordering puts each record's installments together, grouped by year and debt code
        ' before month and parcela.
        mySql &= " order by contribuinte,seqsistema,ano,cddivida,cdsubdivida,mes,parcela"

        cmd = New SqlClient.SqlDataAdapter(mySql, conn)

        ' Parameters are added under exactly the conditions that put their placeholders into
        ' mySql, so every @name in the SQL gets a value. A condition changed in one place must be
        ' changed in the other.
        If Not contribuinte = "" Then
            cmd.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
        End If
        If Not (sistema = "") Then
            cmd.SelectCommand.Parameters.Add("@sistema", SqlDbType.BigInt).Value = sistema
        End If

        If Not (cadastro = "") Then
            cmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
        End If

        If Not (ano = "") Then
            cmd.SelectCommand.Parameters.Add("@ano", SqlDbType.Int).Value = ano
        End If
        If Not (anofinal = "") Then
            cmd.SelectCommand.Parameters.Add("@anofinal", SqlDbType.Int).Value = anofinal
        End If

        If Not (mes = "") Then
            cmd.SelectCommand.Parameters.Add("@mes", SqlDbType.Int).Value = mes
        End If
        If Not (parcela = "") Then
            cmd.SelectCommand.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
        End If

        If Not coddivida = "" Then
            cmd.SelectCommand.Parameters.Add("@coddivida", SqlDbType.Int).Value = coddivida
        End If

        If Not (codsubdivida = "") Then
            cmd.SelectCommand.Parameters.Add("@codsubdivida", SqlDbType.Int).Value = codsubdivida
        End If

        If Not (ano_certidao = "") Then
            cmd.SelectCommand.Parameters.Add("@ano_certidao", SqlDbType.Int).Value = ano_certidao
        End If

        If Not (numero_certidao = "") Then
            cmd.SelectCommand.Parameters.Add("@numero_certidao", SqlDbType.Int).Value = numero_certidao
        End If

        If Not cadastrofinal = "" Then
            cmd.SelectCommand.Parameters.Add("@cadastrofinal", SqlDbType.BigInt).Value = cadastrofinal
        End If

        ' Allows the query up to 120 seconds instead of the default 30, because with few filters
        ' it reads most of the financial table.
        cmd.SelectCommand.CommandTimeout = 120
        cmd.Fill(Retorno)
        ' The grid is cleared before the loop so that the counter i, which advances only for rows
        ' actually added, equals each new row's grid index for the styling below.
        FrmConsulta_Valores.GridItens.Rows.Clear()
        For Each Row As DataRow In Retorno.Tables(0).Rows
            ' With lancamento = "S", three kinds of rows are skipped: rows with a payment date but
            ' no paid value, parcela 0 rows with neither value nor date, and cancelled rows.
            If lancamento = "S" Then

                seqsistemaReceber = CDbl(Row.Item("seqsistema").ToString())
                If IsDBNull(Row.Item("valor_pago")) And CDbl(Row.Item("parcela").ToString()) > 0 And Not IsDBNull(Row.Item("pagamento")) Then
                    Continue For
                ElseIf IsDBNull(Row.Item("valor_pago")) And CDbl(Row.Item("parcela").ToString()) = 0 And IsDBNull(Row.Item("pagamento")) Then
                    Continue For
                ElseIf Not IsDBNull(Row.Item("data_cancelamento")) Then
                    Continue For
                End If

            End If
            ' In every query, a parcela 0 row whose paid value is exactly 0 is dropped. Among
            ' parcela 0 rows, the "0,00" text that SomarValorGrid and GravaExtrato skip can
            ' therefore only come from a null paid value.
            If Not IsDBNull(Row.Item("valor_pago")) AndAlso Row.Item("valor_pago") = 0 And CDbl(Row.Item("parcela").ToString()) = 0 Then
                Continue For
            End If


            Dim NewRow As New DataGridViewRow


            ' The cancelled part is subtracted from valor below; nulls count as 0. Example: valor
            ' 150 with valor_cancelado 50 leaves 100, which becomes the base for every charge and
            ' the value in the "valor" cell.
            If Not IsDBNull(Row.Item("valor_cancelado")) Then
                valor_cancelado = CDec(Row.Item("valor_cancelado").ToString())
            Else
                valor_cancelado = 0
            End If

            If Not IsDBNull(Row.Item("valor")) Then
                valorunitario = CDec(Row.Item("valor").ToString())
            Else
                valorunitario = 0
            End If

            If Not IsDBNull(Row.Item("data_inscricao_divida")) Then
                Datainscricao = Row.Item("data_inscricao_divida").ToString()
            Else
                Datainscricao = ""
            End If

            ' A tipo_baixa of "0" shows "manual" and "2" shows "Dam - manual". Any other non-null
            ' value shows "importação", and null leaves the cell empty.
            If Not IsDBNull(Row.Item("tipo_baixa")) Then
                If Row.Item("tipo_baixa").ToString() = "0" Then
                    baixados = "manual"
                Else
                    If Row.Item("tipo_baixa").ToString() = "2" Then
                        baixados = "Dam - manual"
                    Else
                        baixados = "importação"
                    End If
                End If
            Else
                baixados = ""
            End If


            valorunitario = valorunitario - valor_cancelado
            ' All charge values restart at zero for each row. Rows outside the charge branch, such
            ' as paid rows or parcela 0 rows when Receber is off, therefore get corrigido 0 and
            ' add nothing to the correction, fine and interest columns.
            corrigido = 0
            correcao = 0
            multa = 0
            juros_mora = 0

            ' Charges are computed when the Receber view is on or when the row is open, meaning it
            ' has no payment date and a parcela above 0. Under Receber the SQL already guarantees
            ' both conditions, so the two tests select the same rows there.
            If Receber = True Or (IsDBNull(Row.Item("pagamento")) And Row.Item("parcela") > 0) Then
                'RECEBER
                DataParcAjuiz = CDate(Row.Item("vencimento").ToString())
                ' Charges apply only when the chosen date is after the due date. Paying on or
                ' before the due date leaves corrigido equal to the base with no charges.
                If Pagamento > DataParcAjuiz Then
                    If chcorrecao = True Then
                        correcao = objGeral.CalculaCorrecao(DataParcAjuiz, Pagamento, valorunitario)
                        ' Correction is added first because the fine is calculated on the
                        ' corrected value held in corrigido.
                        corrigido = valorunitario + correcao
                    Else
                        corrigido = valorunitario
                    End If
                    ' DateDiff counts calendar days: due on the 10th and paid on the 14th gives 4.
                    dias = DateDiff(DateInterval.Day, DataParcAjuiz, Pagamento)

                    'REGRINHA PARA FAZER CÁLCULO DA MULTA E JUROS DIFERENTE
                    If dias <= 2 Then

                        ' Weekday with default settings returns 1 for Sunday and 7 for Saturday.
                        ' For delays of up to two days, a Sunday due date loses one day and a
                        ' Saturday due date loses two. So a Saturday due date paid on Monday gives
                        ' 2 - 2 = 0 days, and a Sunday one paid on Monday gives 1 - 1 = 0. Longer
                        ' delays are not reduced.
                        Select Case Weekday(DataParcAjuiz)
                            Case 1
                                dias = dias - 1
                            Case 7
                                dias = dias - 2
                        End Select
                    End If

                    If chmulta = True Then

                        multa = objGeral.CalculaMulta(DataParcAjuiz, Pagamento, corrigido, dias, Datainscricao, 0, valorunitario)
                    Else : multa = 0
                    End If

                    corrigido = corrigido + multa
                    If chjuros = True Then
                        ' The first character of WkAcumulaMulta chooses the interest base: "1"
                        ' excludes the fine and any other value includes it. Example: base 100,
                        ' correction 5 and fine 2.10 make corrigido 107.10. With "1" interest is
                        ' figured on 105, otherwise on 107.10.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            juros_mora = objGeral.CalculaJuros(DataParcAjuiz, Pagamento, corrigido - multa, dias, Datainscricao, 0)
                        Else
                            juros_mora = objGeral.CalculaJuros(DataParcAjuiz, Pagamento, corrigido, dias, Datainscricao, 0)
                        End If
                    Else : juros_mora = 0
                    End If

                    ' After this line corrigido equals base + correcao + multa + juros_mora, for
                    ' example 100 + 5 + 2.10 + 1.05 = 108.15.
                    corrigido = corrigido + juros_mora
                Else
                    'SE A DATA DE PAGAMENTO É  MENOR ENTÃO NAO CALCULA CORREÇÃO, MULTA OU JUROS
                    dias = 0
                    correcao = 0
                    multa = 0
                    juros_mora = 0
                    corrigido = valorunitario
                End If

                ' A row may carry a positive parcelling discount, and VerificaCancelamentoDesconto
                ' may answer "S" for its record and debt on the date Pagamento. In that case the
                ' discount is added back to both the interest and the corrected total. Any other
                ' answer keeps it off. This also happens when the row was not late.
                If Not IsDBNull(Row.Item("desconto")) Then
                    If Row.Item("desconto") > 0 Then
                        If objGeral.VerificaCancelamentoDesconto(CInt(Row.Item("sistema")), CDbl(Row.Item("seqsistema")), CInt(Row.Item("cddivida")), CInt(Row.Item("cdsubdivida")), Pagamento) = "S" Then
                            juros_mora += Row.Item("desconto")
                            corrigido += Row.Item("desconto")

                        End If
                    End If
                End If
            End If


            ' Cells are added by position, so their order must match the grid's column order.
            ' SomarValorGrid and GravaExtrato read cells by column name and would pick wrong
            ' values if a cell were inserted or moved here. The checkbox starts checked, so every
            ' loaded row counts in the totals until the user unticks it.
            Dim CelCheck As New DataGridViewCheckBoxCell
            CelCheck.Value = True
            NewRow.Cells.Add(CelCheck)

            Dim Celula1 As New DataGridViewTextBoxCell
            Celula1.Value = Row.Item("contribuinte").ToString
            NewRow.Cells.Add(Celula1)

            Dim Celula2 As New DataGridViewTextBoxCell
            Celula2.Value = Row.Item("sistema").ToString
            NewRow.Cells.Add(Celula2)

            Dim Celula3 As New DataGridViewTextBoxCell
            Celula3.Value = Row.Item("seqsistema").ToString
            NewRow.Cells.Add(Celula3)

            Dim Celula4 As New DataGridViewTextBoxCell
            Celula4.Value = Row.Item("ano").ToString
            NewRow.Cells.Add(Celula4)

            Dim Celula12 As New DataGridViewTextBoxCell
            Celula12.Value = Row.Item("mes").ToString
            NewRow.Cells.Add(Celula12)

            Dim Celula5 As New DataGridViewTextBoxCell
            Celula5.Value = Row.Item("parcela").ToString
            NewRow.Cells.Add(Celula5)

            Dim Celula6 As New DataGridViewTextBoxCell
            Celula6.Value = Row.Item("cddivida").ToString
            NewRow.Cells.Add(Celula6)

            Dim Celula7 As New DataGridViewTextBoxCell
            Celula7.Value = Row.Item("cdsubdivida").ToString
            NewRow.Cells.Add(Celula7)

            Dim Celula8 As New DataGridViewTextBoxCell
            ' The grid shows the net value after cancellation, not the raw valor. This is the
            ' value SomarValorGrid sums and GravaExtrato writes as @valor.
            Celula8.Value = valorunitario
            NewRow.Cells.Add(Celula8)

            Dim Celula9 As New DataGridViewTextBoxCell
            Celula9.Value = Row.Item("vencimento").ToString
            NewRow.Cells.Add(Celula9)

            Dim Celula10 As New DataGridViewTextBoxCell

            If Not IsDBNull(Row.Item("valor_pago")) Then
                Celula10.Value = Row.Item("valor_pago").ToString
            Else
                ' A null paid amount is shown as the literal text "0,00", the exact value
                ' SomarValorGrid and GravaExtrato compare against.
                Celula10.Value = "0,00"
            End If
            NewRow.Cells.Add(Celula10)

            Dim Celula17 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("pagamento")) Then
                Celula17.Value = Row.Item("pagamento").ToString
            Else
                Celula17.Value = ""
            End If

            NewRow.Cells.Add(Celula17)

            Dim Celula11 As New DataGridViewTextBoxCell
            ' corrigido is 0 for rows that skipped the charge branch, so the corrected total
            ' counts only installments that were open or in the Receber view.
            Celula11.Value = corrigido
            NewRow.Cells.Add(Celula11)

            Dim Celula13 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("data_inscricao_divida")) Then
                Celula13.Value = Row.Item("data_inscricao_divida").ToString
            Else
                Celula13.Value = ""
            End If
            NewRow.Cells.Add(Celula13)

            Dim Celula14 As New DataGridViewTextBoxCell
            ' The parcelling date is hidden for cancelled rows, so GravaExtrato, which marks a row
            ' Parcelado from this cell, never does so for them.
            If Not IsDBNull(Row.Item("data_parcelamento")) And IsDBNull(Row.Item("data_cancelamento")) Then
                Celula14.Value = Row.Item("data_parcelamento").ToString
            Else
                Celula14.Value = ""
            End If
            NewRow.Cells.Add(Celula14)

            Dim Celula15 As New DataGridViewTextBoxCell
            Celula15.Value = Row.Item("nossonumero").ToString
            NewRow.Cells.Add(Celula15)

            Dim Celula16 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("data_cancelamento")) Then
                Celula16.Value = Row.Item("data_cancelamento").ToString
            Else
                Celula16.Value = ""
            End If
            NewRow.Cells.Add(Celula16)

            Dim Celula18 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("numero_certidao")) Then
                Celula18.Value = Row.Item("numero_certidao").ToString
            Else
                Celula18.Value = ""
            End If
            NewRow.Cells.Add(Celula18)

            Dim Celula20 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("najuizamento")) Then
                Celula20.Value = Row.Item("najuizamento").ToString
            Else
                Celula20.Value = ""
            End If
            NewRow.Cells.Add(Celula20)

            Dim Celula21 As New DataGridViewTextBoxCell
            Celula21.Value = baixados
            NewRow.Cells.Add(Celula21)


            Dim Celula22 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("data_inclusao_divida")) Then
                Celula22.Value = Row.Item("data_inclusao_divida").ToString()
            Else
                Celula22.Value = ""
            End If
            NewRow.Cells.Add(Celula22)

            Dim Celula23 As New DataGridViewTextBoxCell
            ' Shows the certificate year and number joined by "/" whenever a number exists. A null
            ' year leaves just "/" followed by the number, because DBNull converts to empty text.
            If Not IsDBNull(Row.Item("numero_certidao")) Then
                Celula23.Value = Row.Item("ano_Certidao").ToString() & "/" & Row.Item("numero_Certidao").ToString()
            Else
                Celula23.Value = ""
            End If
            NewRow.Cells.Add(Celula23)

            Dim Celula24 As New DataGridViewTextBoxCell
            Celula24.Value = Row.Item("data_credito").ToString()
            NewRow.Cells.Add(Celula24)

            Dim Celula25 As New DataGridViewTextBoxCell
            Celula25.Value = Row.Item("id_banco_baixa").ToString()
            NewRow.Cells.Add(Celula25)

            Dim Celula26 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("valor_desconto")) Then
                Celula26.Value = Row.Item("valor_desconto").ToString
            Else
                Celula26.Value = 0
            End If
            NewRow.Cells.Add(Celula26)

            Dim Celula27 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("valor_correcao")) Then
                ' Shows the stored correction plus the one computed now, so a stored 3 and a new 5
                ' show 8. The fine and interest cells follow the same pattern, and GravaExtrato
                ' writes all three.
                Celula27.Value = CDbl(Row.Item("valor_correcao").ToString) + correcao
            Else
                Celula27.Value = CDec(0.0) + correcao
            End If
            NewRow.Cells.Add(Celula27)

            Dim Celula28 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("valor_multa")) Then
                Celula28.Value = CDbl(Row.Item("valor_multa").ToString) + multa
            Else
                Celula28.Value = CDec(0.0) + multa
            End If
            NewRow.Cells.Add(Celula28)

            Dim Celula29 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("valor_juros")) Then
                Celula29.Value = CDbl(Row.Item("valor_juros").ToString) + juros_mora
            Else
                Celula29.Value = CDec(0.0) + juros_mora
            End If
            NewRow.Cells.Add(Celula29)

            Dim Celula30 As New DataGridViewTextBoxCell
            If Not IsDBNull(Row.Item("valor_outros")) Then
                Celula30.Value = Row.Item("valor_outros").ToString
            Else
                Celula30.Value = 0
            End If
            NewRow.Cells.Add(Celula30)

            FrmConsulta_Valores.GridItens.Rows.Add(NewRow)
            ' DoEvents lets the form repaint and handle input while a long result loads row by
            ' row.
            My.Application.DoEvents()

            ' The order of the color steps sets their priority. The first color depends on whether
            ' an inscription date exists: corDivida with one, corDiv_inscrita without. Then
            ' parcelamento applies when cddivida is above 0, then CDA when a certificate number
            ' exists, and ajuizamento comes last, so a row with a process always shows that color.
            If Not IsDBNull(Row.Item("data_inscricao_divida")) Then
                FrmConsulta_Valores.GridItens.Rows(i).DefaultCellStyle.BackColor = corDivida
            Else
                FrmConsulta_Valores.GridItens.Rows(i).DefaultCellStyle.BackColor = corDiv_inscrita
            End If

            If Row.Item("cddivida") > 0 Then
                FrmConsulta_Valores.GridItens.Rows(i).DefaultCellStyle.BackColor = corParcelamento
            End If

            If Not IsDBNull(Row.Item("data_cancelamento")) Then
                Dim objFont As Font = FrmConsulta_Valores.GridItens.DefaultCellStyle.Font
                ' Builds a new Font from the grid's default name and size, because an existing
                ' Font's style cannot be changed. Cancelled rows are shown struck through.
                FrmConsulta_Valores.GridItens.Rows(i).DefaultCellStyle.Font = New Font(objFont.Name, objFont.Size, FontStyle.Strikeout)
            End If

            If Not IsDBNull(Row.Item("numero_certidao")) Then
                FrmConsulta_Valores.GridItens.Rows(i).DefaultCellStyle.BackColor = corNCDA
            End If

            If Not IsDBNull(Row.Item("najuizamento")) Then
                FrmConsulta_Valores.GridItens.Rows(i).DefaultCellStyle.BackColor = corAjuizamento
            End If
            ' i advances only here, after a row was added, which keeps it aligned with the grid
            ' index.
            i = i + 1
            NewRow = Nothing

        Next

        Call SomarValorGrid()
    End Sub

    ''' <summary>
    ''' Adds up the valor, valor_pago and corrigido cells of the checked rows into the three money
    ''' boxes, each shown with two decimals in the current culture. Rows whose valor_pago shows
    ''' "0,00" with parcela 0 are skipped. Cell values are text or Decimal and are converted
    ''' implicitly, so non-numeric text in a summed cell throws. Example: two checked rows with
    ''' valor 100 and 50.5 give 150.50.
    ''' </summary>
    Public Sub SomarValorGrid()
        Dim total As Decimal = 0
        Dim totalpago As Decimal = 0
        Dim corrigidoGrid As Decimal = 0.0

        For Each Row As DataGridViewRow In FrmConsulta_Valores.GridItens.Rows
            ' Comparing with True needs the cell to hold a Boolean; ConsultaDivida and MarcarTodos
            ' store only True or False.
            If Row.Cells("seleciona").Value = True Then
                If Row.Cells("valor_pago").Value = "0,00" And Row.Cells("parcela").Value = 0 Then
                    Continue For
                End If
                total = total + Row.Cells("valor").Value
                corrigidoGrid = corrigidoGrid + Row.Cells("corrigido").Value
                totalpago = totalpago + Row.Cells("valor_pago").Value
            End If
        Next
        FrmConsulta_Valores.TxtValor.Text = FormatNumber(total, 2)
        FrmConsulta_Valores.TxtValorPago.Text = FormatNumber(totalpago, 2)
        FrmConsulta_Valores.TxtValorCorrigido.Text = FormatNumber(corrigidoGrid, 2)

    End Sub


    ''' <summary>
    ''' Writes the checked grid rows into tb_consulta_debito as a statement and returns the batch
    ''' code, or "Erro" if anything throws. Each row is tagged with the code and with WkCodUsuario,
    ''' and atualizado is stored as atualizado_ate. Rows are inserted one at a time, each with its
    ''' own open and close of conn and without a transaction. Rows written before a failure
    ''' therefore stay in the table.
    ''' </summary>
    Public Function GravaExtrato(ByVal atualizado As Date)
        Dim contribuinte As Integer = 0
        Dim sistema As Integer = 0
        Dim cadastro As Double = 0
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim parcela As Integer = 0
        Dim cddivida As Integer = 0
        Dim cdsubdivida As Integer = 0
        Dim juros As Decimal = 0
        Dim vencimento As Date
        Dim divida As String = ""
        Dim correcao As Decimal = 0
        Dim multa As Decimal = 0
        Dim juros_mora As Decimal = 0
        Dim logradouro As String = ""
        Dim CorrigidoGridEx As Decimal
        Dim pagamento As String
        Dim valorpago As Decimal
        Dim valorpagoexibir As Decimal
        Dim Desconto As Decimal = 0
        Dim parcelamento As String = ""
        Dim baixado As Double = 0
        Dim Situacao As String = ""
        Dim Compromissario As String = ""
        Dim najuizamento As String = ""
        Dim Certidao As String = ""

        Dim GerarExtrato As Integer = 0
        Dim myrand As New Random()
        ' Random.Next(999) returns a value from 0 to 998.
        GerarExtrato = myrand.Next(999)

        Try
            For Each Row As DataGridViewRow In FrmConsulta_Valores.GridItens.Rows
                Situacao = ""
                logradouro = ""
                Compromissario = ""
                If Row.Cells("seleciona").Value = True Then
                    ' Uses the same skip rule as SomarValorGrid, so the statement lists exactly
                    ' the rows counted in the total boxes.
                    If Not (Row.Cells("valor_pago").Value = "0,00" And Row.Cells("parcela").Value = 0) Then
                        contribuinte = Row.Cells("contribuinte").Value
                        sistema = Row.Cells("sistema").Value
                        cadastro = Row.Cells("cadastro").Value
                        ano = Row.Cells("ano").Value
                        mes = Row.Cells("mes").Value
                        parcela = Row.Cells("parcela").Value
                        cddivida = Row.Cells("cddivida").Value
                        cdsubdivida = Row.Cells("cdsubdivida").Value
                        valorpagoexibir = Row.Cells("valor").Value
                        vencimento = CDate(Row.Cells("vencimento").Value)
                        divida = Row.Cells("divida").Value
                        Desconto = Row.Cells("valor_desconto").Value

                        correcao = Row.Cells("valor_correcao").Value
                        multa = Row.Cells("valor_multa").Value
                        juros_mora = Row.Cells("valor_juros").Value
                        juros = Row.Cells("valor_outros").Value

                        CorrigidoGridEx = Row.Cells("corrigido").Value
                        pagamento = Row.Cells("pagamento").Value

                        valorpago = Row.Cells("valor_pago").Value
                        ' Keeps only the first 10 characters of the parcelling cell text, the size
                        ' of the VarChar(10) @parcelado parameter.
                        parcelamento = Mid(CStr(Row.Cells("parcelamento").Value), 1, 10)
                        najuizamento = Row.Cells("najuizamento").Value
                        Certidao = Row.Cells("certidao").Value

                        ' Situacao is decided by a chain of overrides, where later tests win:
                        ' Cancelado, the firm 145 rename, Parcelado, Pago (payment date and
                        ' positive paid value), em Débito (no payment date), and AJUIZADO last.
                        ' Example: elsewhere a cancelled row without a payment date ends as "em
                        ' Débito". At firm 145 its pagamento gets a fixed date, so it stays
                        ' "Transferido p/ Dívida At." unless a positive paid value or ajuizamento
                        ' overrides it.
                        If Not Row.Cells("cancelada").Value = "" Then
                            Situacao = "Cancelado"
                        End If
                        If WkCodFirma = 145 And Situacao = "Cancelado" Then
                            Situacao = "Transferido p/ Dívida At."
                            ' The same fixed date also reaches @pagamento, because the insert
                            ' below uses this pagamento variable.
                            pagamento = "1900-01-01"
                        End If

                        If Not (parcelamento = "") Then
                            Situacao = "Parcelado"
                        End If
                        If Not pagamento = "" And valorpago > 0 Then
                            Situacao = "Pago"
                        End If
                        If pagamento = "" Then
                            Situacao = "em Débito"
                        End If
                        If Not najuizamento = "" Then
                            Situacao = "AJUIZADO"
                        End If
                        ' The address text depends on sistema: 1 reads tb_cadlig_agua, 2 reads
                        ' tb_cadastro_iptu for WkExercicio plus the compromissário, 3 and 4 read
                        ' tb_cadastro_fiscal, and 5 reads tb_cadastro_estrada. Only the first
                        ' matching row is used. Any other sistema, or a record that is not found,
                        ' leaves logradouro empty.
                        If sistema = 1 Then
                            Dim Retorno As New DataSet
                            Dim Row1 As DataRow
                            Dim cmd As New SqlClient.SqlDataAdapter("select tb_cadlig_agua.cod_logradouro,tb_logradouro.nome,tb_cadlig_agua.numero,tb_cadlig_agua.bairro,tb_cadlig_agua.complemento from tb_cadlig_agua inner join tb_logradouro on tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo where tb_cadlig_agua.cadastro=@cadastro", conn)
                            cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                            cmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                            cmd.Fill(Retorno)
                            If Retorno.Tables(0).Rows.Count > 0 Then
                                Row1 = Retorno.Tables(0).Rows(0)
                                ' The text is built with fixed labels. Example: code 12 and number
                                ' 40 give "12-" followed by the street name, then ", N.º 40
                                ' Bairro: " and the rest.
                                logradouro = Row1("cod_logradouro").ToString() + "-" + Row1("nome").ToString + ", N.º " + Row1("numero").ToString + "   Bairro: " + Row1("bairro").ToString + "   Compl: " + Row1("complemento").ToString

                            End If
                            Retorno = Nothing
                            Row1 = Nothing
                            cmd = Nothing

                        End If
                        If sistema = 2 Then
                            Dim Retorno As New DataSet
                            Dim Row1 As DataRow
                            Dim cmd As New SqlClient.SqlDataAdapter("select tb_cadastro_iptu.codigo_logradouro,tb_logradouro.nome,tb_cadastro_iptu.numero,tb_cadastro_iptu.bairro,tb_cadastro_iptu.quadra,tb_cadastro_iptu.lote_inscricao,tb_cadastro_iptu.lote_escritura,tb_cadastro_iptu.complemento,tb_cadastro_iptu.compromissario,tb_cadastro_iptu.codigocompromissario from tb_cadastro_iptu inner join tb_logradouro on tb_cadastro_iptu.codigo_logradouro = tb_logradouro.codigo where tb_cadastro_iptu.exercicio=@exercicio and tb_cadastro_iptu.cadastro=@cadastro", conn)
                            cmd.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = WkExercicio
                            cmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                            cmd.Fill(Retorno)
                            If Retorno.Tables(0).Rows.Count > 0 Then
                                Row1 = Retorno.Tables(0).Rows(0)
                                logradouro = Row1("codigo_logradouro").ToString() + "-" + Row1("nome").ToString + ", N.º " + Row1("numero").ToString + "   Bairro: " + Row1("bairro").ToString + "  Quadra: " + Row1("quadra").ToString + " Lote Escr.:" + Row1("lote_escritura").ToString + "  Inscr.: " + Row1("lote_inscricao").ToString + "   Compl: " + Row1("complemento").ToString
                                If IsDBNull(Row1.Item("compromissario")) Then
                                    Compromissario = ""
                                Else
                                    Compromissario = Row1.Item("compromissario").ToString
                                End If
                                If Not IsDBNull(Row1("codigocompromissario")) Then
                                    ' When a registered code for the prospective buyer exists, the
                                    ' name and CPF/CNPJ looked up by that code replace the
                                    ' free-text name when the lookup succeeds.
                                    Dim nomeCompromissario As String = CStr(BuscaCompromissario(CDbl(Row1("codigocompromissario"))))
                                    If nomeCompromissario <> "Erro" Then
                                        Compromissario = nomeCompromissario
                                    End If
                                End If

                            End If
                            Retorno = Nothing
                            Row1 = Nothing
                            cmd = Nothing
                        End If

                        If sistema = 3 Or sistema = 4 Then
                            Dim Retorno As New DataSet
                            Dim Row1 As DataRow
                            Dim cmd As New SqlClient.SqlDataAdapter("select tb_cadastro_fiscal.logradouro,tb_logradouro.nome,tb_cadastro_fiscal.numero,tb_cadastro_fiscal.complemento,tb_cadastro_fiscal.bairro from tb_cadastro_fiscal inner join tb_logradouro on tb_cadastro_fiscal.logradouro = tb_logradouro.codigo where tb_cadastro_fiscal.cadastro=@cadastro", conn)
                            cmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                            cmd.Fill(Retorno)
                            If Retorno.Tables(0).Rows.Count > 0 Then
                                Row1 = Retorno.Tables(0).Rows(0)
                                logradouro = Row1("logradouro").ToString() + "-" + Row1("nome").ToString + ", N.º " + Row1("numero").ToString + "   Bairro: " + Row1("bairro").ToString + "   Compl: " + Row1("complemento").ToString

                            End If
                            Retorno = Nothing
                            Row1 = Nothing
                            cmd = Nothing
                        End If

                        If sistema = 5 Then
                            Dim Retorno As New DataSet
                            Dim Row1 As DataRow
                            Dim cmd As New SqlClient.SqlDataAdapter("select tb_cadastro_estrada.nome_propriedade,tb_cadastro_estrada.localizacao from tb_cadastro_estrada where tb_cadastro_estrada.cadastro=@cadastro", conn)
                            cmd.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
                            cmd.Fill(Retorno)
                            If Retorno.Tables(0).Rows.Count > 0 Then
                                Row1 = Retorno.Tables(0).Rows(0)
                                ' For sistema 5 the text is the property name and its location
                                ' joined by "-".
                                logradouro = Row1("nome_propriedade").ToString() + "-" + Row1("localizacao").ToString

                            End If
                            Retorno = Nothing
                            Row1 = Nothing
                            cmd = Nothing

                        End If

                        ' Each selected row gets its own INSERT with freshly added parameters, so
                        ' no parameter carries over from the previous row.
                        Dim cmd1 As New SqlClient.SqlCommand("", conn)
                        cmd1.CommandText = "INSERT INTO tb_consulta_debito(usuario,codigo_geracao,contribuinte,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,vencimento,valor,correcao,multa,juros,valor_corrigido,endereco_localizacao,atualizado_ate,valor_pago,pagamento,parcelado,situacao,certidao,compromissario,desconto,inscricao) VALUES (@usuario,@codigo_geracao,@contribuinte,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@vencimento,@valor,@correcao,@multa,@juros,@valor_corrigido,@endereco_localizacao,@atualizado_ate,@valor_pago,@pagamento,@parcelado,@situacao,@certidao,@compromissario,@desconto,@inscricao)"
                        cmd1.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                        cmd1.Parameters.Add("@codigo_geracao", SqlDbType.Int).Value = GerarExtrato
                        cmd1.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                        cmd1.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                        cmd1.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = cadastro
                        cmd1.Parameters.Add("@ano", SqlDbType.Int).Value = ano
                        cmd1.Parameters.Add("@mes", SqlDbType.Int).Value = mes
                        cmd1.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
                        cmd1.Parameters.Add("@cddivida", SqlDbType.Int).Value = cddivida
                        cmd1.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = cdsubdivida
                        cmd1.Parameters.Add("@vencimento", SqlDbType.Date).Value = vencimento
                        ' @valor gets the grid's "valor" cell, the net value after cancellation,
                        ' even though the variable is named valorpagoexibir.
                        cmd1.Parameters.Add("@valor", SqlDbType.Decimal).Value = valorpagoexibir
                        cmd1.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                        cmd1.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                        ' @juros carries juros_mora plus the valor_outros amount, so other charges
                        ' are folded into interest in the stored row.
                        cmd1.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros_mora + juros
                        cmd1.Parameters.Add("@desconto", SqlDbType.Decimal).Value = Desconto
                        cmd1.Parameters.Add("@valor_corrigido", SqlDbType.Decimal).Value = CorrigidoGridEx
                        ' The text parameters have fixed sizes (255, 10, 100, 20, 50, 10);
                        ' SqlParameter cuts longer input strings to the given size.
                        cmd1.Parameters.Add("@endereco_localizacao", SqlDbType.VarChar, 255).Value = logradouro
                        cmd1.Parameters.Add("@atualizado_ate", SqlDbType.Date).Value = atualizado
                        cmd1.Parameters.Add("@valor_pago", SqlDbType.Decimal).Value = valorpago
                        ' An empty payment text is stored as NULL. Otherwise the text is converted
                        ' to a date when the command runs, so it must be a date the current
                        ' culture can parse.
                        If Not pagamento = "" Then
                            cmd1.Parameters.Add("@pagamento", SqlDbType.Date).Value = pagamento
                        Else : cmd1.Parameters.Add("@pagamento", SqlDbType.Date).Value = System.DBNull.Value
                        End If
                        cmd1.Parameters.Add("@parcelado", SqlDbType.VarChar, 10).Value = parcelamento
                        cmd1.Parameters.Add("@situacao", SqlDbType.VarChar, 100).Value = Situacao
                        cmd1.Parameters.Add("@certidao", SqlDbType.VarChar, 20).Value = Certidao
                        cmd1.Parameters.Add("@compromissario", SqlDbType.VarChar, 50).Value = Compromissario
                        ' @inscricao takes the grid's "divida" cell text, limited to 10
                        ' characters.
                        cmd1.Parameters.Add("@inscricao", SqlDbType.VarChar, 10).Value = divida
                        If conn.State = ConnectionState.Closed Then conn.Open()
                        cmd1.ExecuteNonQuery()
                        conn.Close()
                        cmd1 = Nothing
                    End If
                End If

                ' DoEvents after each row keeps the form responsive during a long export.
                My.Application.DoEvents()
            Next

            Return GerarExtrato
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Builds the compromissário label used by GravaExtrato: the contribuinte's nome, followed by "
    ''' CPF\CNPJ: " and the identifier. It uses cpf when that is non-null and not empty, otherwise
    ''' CNPJ when that is non-null. Example: a nome with empty cpf and a filled CNPJ gives the nome,
    ''' " CPF\CNPJ: " and the CNPJ. Any exception returns "Erro".
    ''' </summary>
    Public Function BuscaCompromissario(ByVal Contribuinte As Double)
        Try
            Dim Nome As String = ""
            Dim retorno As New DataSet
            Dim cmd As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            ' The Double code goes into an Int parameter and is converted when the command runs,
            ' so a code outside the Integer range throws and yields "Erro".
            cmd.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte

            cmd.Fill(retorno)
            Dim rwRow As DataRow
            ' When the code does not exist, Rows(0) throws, and the function returns "Erro". The
            ' caller then keeps the free-text name.
            rwRow = retorno.Tables(0).Rows(0)
            If Not IsDBNull(rwRow("nome")) Then
                Nome = rwRow("nome").ToString
            End If

            ' AndAlso short-circuits, so the empty-text test runs only when cpf is not null.
            If Not IsDBNull(rwRow("cpf")) AndAlso rwRow("cpf") <> "" Then
                Nome = Nome + " CPF\CNPJ: " & rwRow("cpf").ToString()
            Else
                If Not IsDBNull(rwRow("CNPJ")) Then
                    Nome = Nome + " CPF\CNPJ: " & rwRow("CNPJ").ToString()
                End If
            End If
            Return Nome
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function


    ''' <summary>
    ''' Deletes every tb_consulta_debito row of the given user, across all batch codes written by
    ''' GravaExtrato, and leaves conn closed.
    ''' </summary>
    Public Sub DeletaDados(ByVal id_usuario As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        cmd.CommandText = "delete from tb_consulta_debito WHERE usuario = @usuario"
        cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = id_usuario
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()

    End Sub

End Class
