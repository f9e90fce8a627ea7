Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
''' <summary>
''' Works against two databases at once. conn, used with SqlClient, holds the fiscal register, the
''' financial records and the billing logs. conn_internet, used with MySQL Connector, holds the
''' invoices and slips. Every method reads or writes controls of FrmNotaEletronica_FaturaMensal
''' directly. The grid that AlimentaGrid fills is the same one SomarValorGrid and Fechamento read
''' later, by the column names seleciona, cpfcnpj and total.
''' </summary>
Public Class dbNotaEletronica_FaturaMensal
    ''' <summary>
    ''' Resets every filter and the result area. SelectedValue -1 leaves both combo boxes with no
    ''' matching item, and emptying the grid leaves no listed rows for Fechamento to bill.
    ''' </summary>
    Public Sub Limpar()
        FrmNotaEletronica_FaturaMensal.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_FaturaMensal.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_FaturaMensal.TxtVencimento.Value = Now
        FrmNotaEletronica_FaturaMensal.CmbArrecadacao.SelectedValue = -1
        FrmNotaEletronica_FaturaMensal.TxtDataIni.Value = Now
        FrmNotaEletronica_FaturaMensal.TxtDataFin.Value = Now
        FrmNotaEletronica_FaturaMensal.RaNao.Checked = True
        FrmNotaEletronica_FaturaMensal.TxtValorTotal.Text = "0,00"
        FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Clears only the collection type, the total and the grid. The taxpayer, dates and exemption
    ''' choice are kept, so the same filters can be listed again.
    ''' </summary>
    Public Sub Limpar1()
        FrmNotaEletronica_FaturaMensal.CmbArrecadacao.SelectedValue = -1
        FrmNotaEletronica_FaturaMensal.TxtValorTotal.Text = "0,00"
        FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has this cpfcnpj, and an empty string when at
    ''' least one does. Unlike the other lookups here, it does not require notaeletronica = 'Sim'.
    ''' </summary>
    Public Function BuscaCadastroFiscal(cpfcnpj As String)
        Dim cmd As New SqlCommand("", conn)
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
        cmd.Connection = conn
        ' The connection is opened only when it is closed, and it is closed again after the
        ' scalar. Every conn lookup in this class follows the same pattern.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        Dim wkCont As Integer = cmd.ExecuteScalar
        conn.Close()
        If wkCont = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Lists only taxpayers flagged notaeletronica = 'Sim', sorted by name, with cpfcnpj as the
    ''' value. That is the key AlimentaGrid and the lookups filter on. Any failure is swallowed and
    ''' leaves the combo box as it was.
    ''' </summary>
    Public Sub AlimentaCadastroFiscal()
        Try
            Dim da As New SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_FaturaMensal.CmbCadFiscal.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_FaturaMensal.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_FaturaMensal.CmbCadFiscal.ValueMember = "cpfcnpj"
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reads the row named notaeletronica from tb_configuracao_web and returns a status text. It
    ''' gives a fixed message when the row is missing, or when the host, database, user or the
    ''' password after Crypt is empty. Otherwise it returns whatever ConectaInternet returns. The
    ''' port may be empty and is passed on as is. Any exception, including a null senha column,
    ''' yields "Erro".
    ''' </summary>
    Public Function VerificaConexao()
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senhana As String = ""
        Dim senha As String = ""
        Dim BaseDeDados As String = ""
        Dim wporta As String = ""
        Dim msgok As String = ""
        Try

            Dim dsConfig As New DataSet
            Dim daconfig As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            daconfig.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            daconfig.Fill(dsconfig)
            If dsconfig.Tables(0).Rows.Count > 0 Then
                Dim wrow As DataRow = dsconfig.Tables(0).Rows(0)
                host_name = wrow.Item("host_name").ToString
                BaseDeDados = wrow.Item("data_base").ToString
                usuario = wrow.Item("usuario").ToString
                wporta = wrow.Item("porta").ToString
                senhana = wrow.Item("senha")
                senha = Crypt(senhana)
                If host_name = "" Or BaseDeDados = "" Or usuario = "" Or senha = "" Then
                    msgok = "Parâmetros de configuração inválido!"
                Else
                    msgok = ConectaInternet(host_name, usuario, senha, BaseDeDados, wporta)
                End If
            Else
                msgok = "Configurar conexão com o banco de dados web"
            End If
            Return msgok
        Catch ex As Exception
            Return "Erro"
        End Try

    End Function
    ''' <summary>
    ''' Lists one grid row per taxpayer with the summed tax for the chosen source. Tipo 1 sums
    ''' VALORISSQN of issued invoices. Tipo 2 sums withheld items of TOMADOR bookkeeping, and tipo 3
    ''' sums non-withheld items of PRESTADOR bookkeeping. Tipo 4 sums declared services by
    ''' competence month and year. Any other tipo leaves sql empty, so the fill fails and the catch
    ''' empties the grid.
    ''' </summary>
    Public Sub AlimentaGrid(cpfcnpj As String, datainicial As Date, datafinal As Date, tipo As String, mes As String, ano As String, nrnota As String)
        Try
            Dim ds As New DataSet
            Dim sql As String = ""

            If tipo = "1" Then
                ' Besides excluding invoices with status '1' and those Fechamento already set to
                ' StatusNF '3', this query keeps only invoices with nothing withheld. It drops
                ' taxpayers whose regime or optantesimples flag places them outside the billed
                ' regimes. A null or empty optantesimples counts as not opted in.
                sql = "Select notas_emitidas.cpfcnpj,cadfiscal.razaosocial,sum(notas_emitidas.VALORISSQN) as total from notas_emitidas inner join cadfiscal on notas_emitidas.cpfcnpj = cadfiscal.cpfcnpj where notas_emitidas.statusnf <> '3' and notas_emitidas.statusnf <> '1' and notas_emitidas.valorretido = 0 and cadfiscal.regime <> 'SIMPLES NACIONAL' and cadfiscal.regime <> 'SOCIEDADE SIMPLES' AND cadfiscal.regime <> 'MEI' AND cadfiscal.regime <> 'FIXO ANUAL' and date(notas_emitidas.dataemissao) BETWEEN @dataini AND @datafin  and (cadfiscal.optantesimples is null or cadfiscal.optantesimples = 'N' OR cadfiscal.optantesimples = '')"
                If cpfcnpj <> "" Then
                    sql = sql & " and notas_emitidas.cpfcnpj = @cpfcnpj"
                End If
                sql = sql & " group by notas_emitidas.cpfcnpj"
            End If
            If tipo = "2" Then
                ' Only tipo 2 honours the invoice number filter; the other sources ignore nrnota.
                sql = "select escrituracao.cpfcnpjtomador as cpfcnpj,cadfiscal.razaosocial,sum(escrituracao_itens.valoriss) as total from escrituracao,escrituracao_itens,cadfiscal where escrituracao.numerocontrole = escrituracao_itens.numerocontrole and escrituracao.cpfcnpjtomador = cadfiscal.cpfcnpj and escrituracao_itens.retido = 'SIM' and escrituracao.tipoescrituracao = 'TOMADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"
                If cpfcnpj <> "" Then
                    sql = sql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If
                If nrnota <> "" Then
                    sql = sql & " and escrituracao.codigonf = @nrnota"
                End If
                sql = sql & " group by escrituracao.cpfcnpjtomador"
            End If
            If tipo = "3" Then
                sql = "select escrituracao.cpfcnpjtomador as cpfcnpj,cadfiscal.razaosocial,sum(escrituracao_itens.valoriss) as total from escrituracao,escrituracao_itens,cadfiscal where escrituracao.numerocontrole = escrituracao_itens.numerocontrole and escrituracao.cpfcnpjtomador = cadfiscal.cpfcnpj and escrituracao_itens.retido = 'NÃO' and escrituracao.tipoescrituracao = 'PRESTADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"
                If cpfcnpj <> "" Then
                    sql = sql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If
                sql = sql & " group by escrituracao.cpfcnpjtomador"
            End If
            If tipo = "4" Then
                ' Tipo 4 filters by competence mes and ano instead of emission dates, so both mes
                ' and ano must be filled for it.
                sql = "select declaracao_servicos.cpfcnpj,cadfiscal.razaosocial,sum(itens_declaracao.issservico) as total from declaracao_servicos,itens_declaracao,cadfiscal where declaracao_servicos.numerocontrole = itens_declaracao.numerocontrole and declaracao_servicos.cpfcnpj = cadfiscal.cpfcnpj and declaracao_servicos.StatusNF <> '3' AND declaracao_servicos.StatusNF <> '1' and declaracao_servicos.mes_competencia = @mes AND declaracao_servicos.ano_competencia = @ano"
                If cpfcnpj <> "" Then
                    sql = sql & " and declaracao_servicos.cpfcnpj = @cpfcnpj"
                End If
                sql = sql & " group by declaracao_servicos.cpfcnpj"
            End If
            ' The placeholders in sql must match the parameters added below. Tipos 1 to 3 use
            ' @dataini and @datafin, and tipo 4 uses @mes and @ano.
            Dim da As New MySqlDataAdapter(sql, conn_internet)

            If cpfcnpj <> "" Then
                da.SelectCommand.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
            End If
            If tipo = "2" And nrnota <> "" Then
                da.SelectCommand.Parameters.Add("@nrnota", MySqlDbType.VarChar).Value = nrnota
            End If
            ' Month and year take precedence whenever both are filled, whatever the tipo;
            ' otherwise the two dates are bound. Either the month pair or the date pair is sent,
            ' never both. mes and ano arrive as text and are converted by the Int32 parameters, so
            ' non-numeric text makes the fill fail.
            If mes <> "" And ano <> "" Then
                da.SelectCommand.Parameters.Add("mes", MySqlDbType.Int32).Value = mes
                da.SelectCommand.Parameters.Add("ano", MySqlDbType.Int32).Value = ano
            Else
                da.SelectCommand.Parameters.Add("dataini", MySqlDbType.Date).Value = datainicial
                da.SelectCommand.Parameters.Add("datafin", MySqlDbType.Date).Value = datafinal
            End If

            da.Fill(ds)
            ' The grid is cleared here after a successful fill, and by the catch below after a
            ' failed one.
            FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
            For Each Row As DataRow In ds.Tables(0).Rows
                ' Cells are added in grid column order: selection check box, cpfcnpj, razaosocial,
                ' total. The other methods find the cells by the names seleciona, cpfcnpj and
                ' total, so the grid's columns must keep this order. Every new row starts checked.
                Dim wrow As New DataGridViewRow
                Dim dtselecao As New DataGridViewCheckBoxCell
                dtselecao.Value = True
                wrow.Cells.Add(dtselecao)
                Dim dtcpfcnpj As New DataGridViewTextBoxCell
                dtcpfcnpj.Value = Row("cpfcnpj").ToString
                wrow.Cells.Add(dtcpfcnpj)
                Dim dtrazsocial As New DataGridViewTextBoxCell
                dtrazsocial.Value = Row("razaosocial").ToString
                wrow.Cells.Add(dtrazsocial)
                Dim dtTotal As New DataGridViewTextBoxCell
                ' The sum is stored as text formatted by the current culture. SomarValorGrid and
                ' Fechamento convert it back to a number, which relies on the same culture being
                ' in effect.
                dtTotal.Value = Row("total").ToString
                wrow.Cells.Add(dtTotal)

                FrmNotaEletronica_FaturaMensal.GridItens.Rows.Add(wrow)
                wrow = Nothing
            Next
        Catch ex As Exception
            FrmNotaEletronica_FaturaMensal.GridItens.Rows.Clear()
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Checks every row in the grid. TxtValorTotal is updated only by SomarValorGrid, so it must be
    ''' called afterwards for the shown total to match.
    ''' </summary>
    Public Sub MarcarTodos()
        For Each Row As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows
            Row.Cells("seleciona").Value = True
        Next
    End Sub
    ''' <summary>
    ''' Unchecks every row, which makes Fechamento pass over all of them.
    ''' </summary>
    Public Sub DesmarcarTodos()
        For Each Row As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows
            Row.Cells("seleciona").Value = False
        Next
    End Sub
    ''' <summary>
    ''' Fills the collection type combo with active types only, where inativo is null or 'N'. Each
    ''' item shows bank code, bank description and type. Its value is the tb_tipo_arrecadacao id,
    ''' the same key Fechamento looks up through WIdTipoArrecadacao.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim da As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id where tb_tipo_arrecadacao.inativo is null or tb_tipo_arrecadacao.inativo = 'N' order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            FrmNotaEletronica_FaturaMensal.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_FaturaMensal.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmNotaEletronica_FaturaMensal.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Adds up the total of every checked row and shows it with two decimals. For example, rows of
    ''' 10.50 and 4.25 checked and one of 3.00 unchecked give 14.75. A cell that cannot be converted
    ''' stops the sum and leaves the text box unchanged.
    ''' </summary>
    Public Sub SomarValorGrid()
        Try
            Dim wvalor As Decimal = 0.0
            For Each Row As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows
                ' An unset check box value does not compare as True, so only rows explicitly
                ' checked are summed.
                If Row.Cells("seleciona").Value = True Then
                    wvalor += Row.Cells("total").Value
                End If
            Next
            FrmNotaEletronica_FaturaMensal.TxtValorTotal.Text = FormatNumber(wvalor, 2)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Lists the individual invoices behind one taxpayer's total and logs each one through
    ''' GravaNotas with the nosso número of the new slip. The filters repeat those of AlimentaGrid
    ''' for the same tipo, but without the join to cadfiscal and its regime conditions. Returns
    ''' "Erro" if the query or a GravaNotas call fails and "" otherwise.
    ''' </summary>
    Public Function GravaNotasFaturadas(Tipo As String, Nrnota As String, mes As String, ano As String, WDataini As Date, WDataFin As Date, cpfcnpj As String, nosso_numero As Double)
        Try
            Dim ds As New DataSet
            Dim sql As String = ""

            If Tipo = "1" Then
                sql = "Select notas_emitidas.cpfcnpj,numerocontrole,codigonf from notas_emitidas where notas_emitidas.statusnf <> '3' and notas_emitidas.statusnf <> '1' and notas_emitidas.valorretido = 0 and date(notas_emitidas.dataemissao) BETWEEN @dataini AND @datafin"
                If cpfcnpj <> "" Then
                    sql = sql & " and notas_emitidas.cpfcnpj = @cpfcnpj"
                End If
            End If
            If Tipo = "2" Then
                sql = "select escrituracao.cpfcnpjtomador as cpfcnpj,numerocontrole,codigonf from escrituracao where escrituracao.tipoescrituracao = 'TOMADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"
                If cpfcnpj <> "" Then
                    sql = sql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If
                If Nrnota <> "" Then
                    sql = sql & " and escrituracao.codigonf = @nrnota"
                End If
            End If
            If Tipo = "3" Then
                sql = "select escrituracao.cpfcnpjtomador as cpfcnpj,numerocontrole,codigonf from escrituracao where escrituracao.tipoescrituracao = 'PRESTADOR' and escrituracao.StatusNF <> '3' AND escrituracao.StatusNF <> '1' and date(escrituracao.dataemissao) BETWEEN @dataini AND @datafin"
                If cpfcnpj <> "" Then
                    sql = sql & " and escrituracao.cpfcnpjtomador = @cpfcnpj"
                End If
            End If
            If Tipo = "4" Then
                ' Declarations carry no invoice number, so this query returns no codigonf and the
                ' loop below logs 0 as the note.
                sql = "select declaracao_servicos.cpfcnpj,numerocontrole from declaracao_servicos where declaracao_servicos.StatusNF <> '3' AND declaracao_servicos.StatusNF <> '1' and declaracao_servicos.mes_competencia = @mes AND declaracao_servicos.ano_competencia = @ano"
                If cpfcnpj <> "" Then
                    sql = sql & " and declaracao_servicos.cpfcnpj = @cpfcnpj"
                End If
            End If
            Dim da As New MySqlDataAdapter(sql, conn_internet)

            If cpfcnpj <> "" Then
                da.SelectCommand.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
            End If
            If Tipo = "2" And Nrnota <> "" Then
                da.SelectCommand.Parameters.Add("@nrnota", MySqlDbType.VarChar).Value = Nrnota
            End If
            ' As in AlimentaGrid, the month pair takes precedence over the dates whenever both mes
            ' and ano are filled.
            If mes <> "" And ano <> "" Then
                da.SelectCommand.Parameters.Add("mes", MySqlDbType.Int32).Value = mes
                da.SelectCommand.Parameters.Add("ano", MySqlDbType.Int32).Value = ano
            Else
                da.SelectCommand.Parameters.Add("dataini", MySqlDbType.Date).Value = WDataini
                da.SelectCommand.Parameters.Add("datafin", MySqlDbType.Date).Value = WDataFin
            End If
            da.Fill(ds)
            For Each Row As DataRow In ds.Tables(0).Rows
                ' Row values are passed as text to Double parameters and converted there; a
                ' non-numeric numerocontrole throws and ends the loop with "Erro".
                If Tipo <> "4" Then
                    If GravaNotas(Tipo, WDataini, WDataFin, cpfcnpj, Row("codigonf").ToString, Row("numerocontrole").ToString, nosso_numero) = "Erro" Then Return "Erro"
                Else
                    ' For tipo 4 the logged period is the current moment for both dates and the
                    ' note is 0.
                    If GravaNotas(Tipo, Now, Now, cpfcnpj, 0, Row("numerocontrole").ToString, nosso_numero) = "Erro" Then Return "Erro"
                End If

            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Appends one row to tb_notaeletronica_notas_faturadas, linking an invoice or declaration to
    ''' the nosso número of the slip that billed it. The row is stamped with the current time.
    ''' Returns "" on success and "Erro" on any failure.
    ''' </summary>
    Public Function GravaNotas(ByVal tipo As String, ByVal data_inicial As Date, ByVal data_final As Date, ByVal cpfcnpj As String, ByVal nota As Double, ByVal numero_controle As Double, ByVal nossonumero As Double)
        Dim cmd As New SqlCommand("", conn)
        Dim cont As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_notaeletronica_notas_faturadas(tipo,data_inicial,data_final,cpfcnpj,nota,numero_controle,nosso_numero,data_geracao) values (@tipo,@data_inicial,@data_final,@cpfcnpj,@nota,@numero_controle,@nosso_numero,@data_geracao)"
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            cmd.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Parameters.Add("@nota", SqlDbType.BigInt).Value = nota
            cmd.Parameters.Add("@numero_controle", SqlDbType.BigInt).Value = numero_controle
            cmd.Parameters.Add("@nosso_numero", SqlDbType.BigInt).Value = nossonumero
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the observacao text of the exemption code for the given system code, or an empty
    ''' string when that text is null or no row matches.
    ''' </summary>
    Public Function BuscaIsencao(ByVal codigo_isencao As Integer, cod_sistema As Integer)
        Dim Mensagem As String = ""
        Try
            Dim dsIsencao As New DataSet
            Dim daTipoIsencao As New SqlDataAdapter("Select * from tb_tipoisencao where codigo = @codigo and codigo_sistema=@cod_sistema", conn)
            daTipoIsencao.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo_isencao
            daTipoIsencao.SelectCommand.Parameters.Add("@cod_sistema", SqlDbType.Int).Value = cod_sistema
            daTipoIsencao.Fill(dsIsencao)
            Dim wrow As DataRow = dsIsencao.Tables(0).Rows(0)
            If Not IsDBNull(wrow.Item("observacao")) Then
                Mensagem = wrow.Item("observacao")
            End If
            Return Mensagem
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Bills every checked grid row. For each one it books the financial entries, logs the
    ''' invoices, marks them as billed on the web database, builds the slip for the chosen bank and
    ''' saves it on both databases. Rows are processed in grid order, and each row's writes are
    ''' committed before the next row begins. An exception midway therefore returns "Erro" with the
    ''' earlier rows already billed. Returns "" when the whole grid has been processed.
    ''' </summary>
    Public Function Fechamento(WDataIni As Date, WDataFin As Date, WVencimento As Date, WExpediente As Boolean, WIdTipoArrecadacao As Integer, wtipo As String, mes As String, ano As String, nrnota As String)
        Dim db As New dbGeral
        Dim db_itau_SR As New dbBarraBBSemRegistro
        Dim db_caixa As New dbBarraCaixaFederalSR
        Dim db_caixaRG As New dbBarraCaixaFederalRG
        Dim db_santander As New dbBarra033SemRegistro
        Dim db_Bradesco As New dbBarra237SemRegistro
        Dim db_arrecadacao As New dbArrecadacao
        Dim db_santander_240 As New dbBarra033_240
        Dim db_santander_240_reg As New dbBarra033_240REG
        '**************** 
        '** Variáveis ***
        '****************
        Dim wtipo1 As String = ""
        Dim wKNota As Integer = 0
        Dim wKNossoNumero As Double = 0
        Dim wKNossoNumero1 As Integer = 0
        Dim Retornoformatar As New ArrayList
        Dim wDetalhamento As String = ""
        Dim wtotal As Decimal = 0.0
        Dim wexpen As Decimal = 0
        Dim wCpfcnpj As String = ""
        Dim wKParcela As Integer = 0
        Dim wbanco As String = ""
        Dim wtipoarrecadacao As String = ""
        Dim wconvenio As String = ""
        Dim wcarteira As String = ""
        Dim wagencia As String = ""
        Dim wconta As String = ""
        Dim wcedente1 As String = ""
        Dim wnossonumero_linha As String = ""
        Dim wcodigo_barras As String = ""
        Dim wTipoIsencao As Integer = 0
        Dim wMensIsencao As String = ""
        Dim wlinha_digitavel As String = ""
        Dim wAposVencimento As String = ""
        Dim wSegmento As String = ""

        Try
            ' The fee from BuscaValorExpediente is fetched once and added to every selected row's
            ' total.
            If WExpediente = True Then
                wexpen = BuscaValorExpediente()
            End If
            For Each Row As DataGridViewRow In FrmNotaEletronica_FaturaMensal.GridItens.Rows
                If Row.Cells("seleciona").Value = True Then
                    ' For example, a row total of 120.00 with a fee of 5.00 gives a slip value of
                    ' 125.00. The 120.00 is booked as sequence 1 and the 5.00 as sequence 99
                    ' below.
                    wtotal = Row.Cells("total").Value + wexpen
                    wCpfcnpj = Row.Cells("cpfcnpj").Value
                    ' Both lookups return 0 when the taxpayer has no register row with
                    ' notaeletronica = 'Sim', which sends the row to the error message below.
                    wKNota = BuscaContribuinte(wCpfcnpj)
                    wKNossoNumero = BuscaCadastro(wCpfcnpj)
                    ' Only tipo 1 is screened here for exemption and regime; the other sources
                    ' bill every listed taxpayer.
                    If wtipo = "1" Then
                        wTipoIsencao = BuscaTipoIsencao(wCpfcnpj)
                        If wTipoIsencao > 0 Then
                            wMensIsencao = BuscaIsencao(wTipoIsencao, 3)
                            ' A row is skipped when the exemption observacao starts with "0", "1"
                            ' or "2". Any other text, including an empty one, lets it through to
                            ' the regime check.
                            If Mid(wMensIsencao, 1, 1) = "1" Or Mid(wMensIsencao, 1, 1) = "2" Or Mid(wMensIsencao, 1, 1) = "0" Then
                                GoTo Pula
                            End If
                        End If
                        ' BuscaSimplesMEI answers "N" for MEI, SIMPLES NACIONAL or optante_simples
                        ' "S", and those taxpayers are skipped as well.
                        If BuscaSimplesMEI(wCpfcnpj) = "N" Then
                            GoTo pula
                        End If
                    End If
                    If wKNota <> 0 And wKNossoNumero <> 0 Then
                        ' A fresh number from db.BuscaNossoNumero ties together everything below
                        ' for this row: financial record, invoice log, slip table and print
                        ' control.
                        wKNossoNumero1 = db.BuscaNossoNumero
                        ' The installment is the next one after the highest already booked for
                        ' this cadastro and the due date's year and month; the first one is 1.
                        wKParcela = BuscaParcela(wKNossoNumero, Year(WVencimento), Month(WVencimento))
                        ' A zero or negative total books nothing in the financial tables, yet the
                        ' invoices are still logged, marked and given a slip.
                        If wtotal > 0 Then
                            db.GravarFinanceiro(wKNota, 8, wKNossoNumero, Year(WVencimento), Month(WVencimento), wKParcela, 0, 0, wtotal, WVencimento, wKNossoNumero1)
                            db.GravarFinanceiroSeq(8, wKNossoNumero, Year(WVencimento), Month(WVencimento), wKParcela, 0, 0, 1, Row.Cells("total").Value, WVencimento)
                            If wexpen <> 0 Then
                                db.GravarFinanceiroSeq(8, wKNossoNumero, Year(WVencimento), Month(WVencimento), wKParcela, 0, 0, 99, wexpen, WVencimento)
                            End If
                        End If
                        ' The invoices must be logged before the update below. The logging query
                        ' excludes StatusNF '3', so it would find nothing once they are marked.
                        If GravaNotasFaturadas(wtipo, nrnota, mes, ano, WDataIni, WDataFin, wCpfcnpj, wKNossoNumero1) = "Erro" Then Return "Erro"
                        Dim cmd1 As New MySqlCommand("", conn_internet)
                        ' Each update repeats the filter used to list the invoices, restricted to
                        ' this taxpayer, and sets StatusNF to '3' so later listings leave those
                        ' invoices out.
                        If wtipo = "1" Then
                            cmd1.CommandText = "Update notas_emitidas set StatusNF = '3' where cpfcnpj = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and valorretido = 0 and date(dataemissao) BETWEEN @dataini AND @datafin"
                        End If
                        If wtipo = "2" And nrnota = "" Then
                            cmd1.CommandText = "Update escrituracao set StatusNF = '3' where cpfcnpjtomador = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                        End If
                        If wtipo = "2" And nrnota <> "" Then
                            cmd1.CommandText = "Update escrituracao set StatusNF = '3' where cpfcnpjtomador = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and tipoescrituracao = 'TOMADOR' and date(dataemissao) BETWEEN @dataini AND @datafin and codigonf = @nrnota"
                            cmd1.Parameters.Add("@nrnota", MySqlDbType.VarChar).Value = nrnota
                        End If
                        If wtipo = "3" Then
                            cmd1.CommandText = "Update escrituracao set StatusNF = '3' where cpfcnpjtomador = @cpfcnpj and statusnf <> '3' and statusnf <> '1'  and tipoescrituracao = 'PRESTADOR' and date(dataemissao) BETWEEN @dataini AND @datafin"
                        End If
                        If wtipo = "4" Then
                            cmd1.CommandText = "Update declaracao_servicos set StatusNF = '3' where cpfcnpj = @cpfcnpj and statusnf <> '3' and statusnf <> '1' and declaracao_servicos.mes_competencia = @mes AND declaracao_servicos.ano_competencia = @ano"
                        End If
                        cmd1.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = wcpfcnpj
                        ' Binding follows the same rule as the listing: month and year when both
                        ' are filled, otherwise the two dates.
                        If mes <> "" And ano <> "" Then
                            cmd1.Parameters.Add("mes", MySqlDbType.Int32).Value = mes
                            cmd1.Parameters.Add("ano", MySqlDbType.Int32).Value = ano
                        Else
                            cmd1.Parameters.Add("dataini", MySqlDbType.Date).Value = WDataini
                            cmd1.Parameters.Add("datafin", MySqlDbType.Date).Value = WDataFin
                        End If

                        cmd1.Connection = conn_internet
                        ' Open is called without checking the connection state, so conn_internet
                        ' must be closed at this point. Opening an already open connection throws,
                        ' which ends the method with "Erro".
                        conn_internet.Open()
                        cmd1.ExecuteNonQuery()
                        conn_internet.Close()
                        Dim wds As New DataSet
                        ' The collection settings are read again for every row. If the id matches
                        ' no row, Rows(0) throws and the method returns "Erro" after this row's
                        ' financial entries and status update are already written.
                        Dim cmdt As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & WIdTipoArrecadacao & "", conn)
                        cmdt.Fill(wds)
                        Dim wrowds As DataRow = wds.Tables(0).Rows(0)
                        wbanco = wrowds("banc").ToString
                        wtipoarrecadacao = wrowds("tipo").ToString
                        wConvenio = wrowds("convenio_cedente").ToString
                        ' Only the first two characters of carteira are kept, and those are what
                        ' the Caixa "RG" check below compares.
                        wCarteira = Mid((wrowds("carteira").ToString), 1, 2)
                        wagencia = wrowds("agencia").ToString
                        wconta = wrowds("conta").ToString
                        wAposVencimento = wrowds("recebe_aposvencto").ToString
                        wSegmento = wrowds("segmento").ToString
                        ' Element 0 of each bank helper's result is the bar code and element 1 the
                        ' typed line; element 2, where used, goes into the displayed nosso número.
                        ' For bank 001 the number is padded to ten digits and prefixed with the
                        ' convênio. For example, 1234 with convênio 1234567 shows as
                        ' 12345670000001234.
                        If wbanco = "001" And (wtipoarrecadacao = "Cobrança Sem Registro" Or wtipoarrecadacao = "Cob. Simples Com Registro 17/19") Then
                            Retornoformatar = db_itau_SR.GerarBoleto(wKNossoNumero1, wtotal, WVencimento, wconvenio, wcarteira)
                            wnossonumero_linha = wKNossoNumero1
                            wnossonumero_linha = wnossonumero_linha.PadLeft(10, "0")
                            wnossonumero_linha = wconvenio & wnossonumero_linha
                            wcedente1 = wagencia & " / " & wconvenio
                            wcodigo_barras = Retornoformatar(0).ToString
                            wlinha_digitavel = Retornoformatar(1).ToString
                        End If
                        ' For bank 237 the number is padded to eleven digits and shown as carteira
                        ' / number - element 2. Carteira 09 and number 1234 give "09 /
                        ' 00000001234-" followed by that element.
                        If wbanco = "237" And wtipoarrecadacao = "Cobrança Sem Registro" Then
                            Retornoformatar = db_Bradesco.GerarBoleto(wKNossoNumero1, wtotal, WVencimento, wconvenio, wcarteira, wagencia, "Cobrança Sem Registro", "")
                            wnossonumero_linha = wKNossoNumero1
                            wnossonumero_linha = wnossonumero_linha.PadLeft(11, "0")
                            wnossonumero_linha = wcarteira & " / " & wnossonumero_linha & "-" & Retornoformatar(2).ToString
                            wcedente1 = wagencia & " / " & wconvenio
                            wcodigo_barras = Retornoformatar(0).ToString
                            wlinha_digitavel = Retornoformatar(1).ToString

                        End If
                        ' For this Santander type the display is the plain number, a space and
                        ' element 2 of the helper's result.
                        If wbanco = "033" And wtipoarrecadacao = "Cobrança Sem Registro" Then
                            Retornoformatar = db_santander.GerarBoleto(wKNossoNumero1, wtotal, WVencimento, wagencia, wconvenio, wcarteira)
                            wnossonumero_linha = wKNossoNumero1
                            wnossonumero_linha = wnossonumero_linha & " " & Retornoformatar(2).ToString
                            wcedente1 = wagencia & " / " & wconvenio
                            wcodigo_barras = Retornoformatar(0).ToString
                            wlinha_digitavel = Retornoformatar(1).ToString
                        End If
                        ' Both 240-position Santander types share the display format, and the
                        ' helper is chosen by the exact type text.
                        If wbanco = "033" And (wtipoarrecadacao = "Cobrança 240 Posições" Or wtipoarrecadacao = "Cob. Reg. 240 Posições Santander") Then
                            If wtipoarrecadacao = "Cobrança 240 Posições" Then
                                Retornoformatar = db_santander_240.GERARBOLETO(wagencia, wconvenio, CStr(wKNossoNumero1), wtotal, WVencimento)
                            End If
                            If wtipoarrecadacao = "Cob. Reg. 240 Posições Santander" Then
                                Retornoformatar = db_santander_240_reg.GERARBOLETO(wagencia, wconvenio, CStr(wKNossoNumero1), wtotal, WVencimento)
                            End If
                            wnossonumero_linha = wKNossoNumero1
                            wnossonumero_linha = wnossonumero_linha & " " & Retornoformatar(2).ToString
                            wcedente1 = wagencia & " / " & wconvenio
                            wcodigo_barras = Retornoformatar(0).ToString
                            wlinha_digitavel = Retornoformatar(1).ToString
                        End If
                        ' For Caixa the display number comes entirely from the helper. The cedente
                        ' splits the convênio into its first six characters and its seventh, so
                        ' agência 0001 with convênio 1234567 gives 0001/123456-7.
                        If wbanco = "104" And wtipoarrecadacao = "Cobrança Sem Registro" Then
                            Retornoformatar = db_caixa.MontarBarra(wagencia, wconvenio, wKNossoNumero1.ToString, wtotal, WVencimento)
                            wnossonumero_linha = Retornoformatar(2).ToString
                            wcedente1 = wagencia & "/" & Mid(wconvenio, 1, 6) & "-" & Mid(wconvenio, 7, 1)
                            wcodigo_barras = Retornoformatar(0).ToString
                            wlinha_digitavel = Retornoformatar(1).ToString
                        End If
                        ' This Caixa branch also needs carteira RG besides the bank and type; any
                        ' other carteira matches no branch here.
                        If wbanco = "104" And wtipoarrecadacao = "Cobrança 240 Posições" And wcarteira = "RG" Then
                            Retornoformatar = db_caixaRG.MontarBarra(wagencia, wconvenio, wKNossoNumero1.ToString, wtotal, WVencimento)
                            wnossonumero_linha = Retornoformatar(2).ToString
                            wcedente1 = wagencia & "/" & Mid(wconvenio, 1, 6) & "-" & Mid(wconvenio, 7, 1)

                            wcodigo_barras = Retornoformatar(0).ToString
                            wlinha_digitavel = Retornoformatar(1).ToString
                        End If

                        ' The type "Arrecadação" is checked without regard to the bank, and it
                        ' runs after the bank branches, so its values replace theirs. The bar code
                        ' and typed line come from db_arrecadacao, and the number is shown as is.
                        If wtipoarrecadacao = "Arrecadação" Then
                            wcodigo_barras = db_arrecadacao.GERACODIGODEBARRA(wconvenio, wtotal, wKNossoNumero1, WVencimento, 1, wAposVencimento, wSegmento)
                            wlinha_digitavel = db_arrecadacao.LinhaDigitavel(wcodigo_barras)
                            wnossonumero_linha = wKNossoNumero1
                            wnossonumero_linha = wnossonumero_linha
                            wcedente1 = wagencia & " / " & wconvenio
                        End If
                        ' When wkcodBarInativo is "Sim", the slip is saved with no bar code and no
                        ' typed line.
                        If wkcodBarInativo = "Sim" Then
                            wcodigo_barras = ""
                            wlinha_digitavel = ""
                        End If
                        Dim cmd As New MySqlCommand("", conn_internet)
                        cmd.CommandText = "Insert into boletos(numerodoc,datageracao,cpfcnpj,valortotal,datavencto,banco,descricao,processamento,nossonumero,dvnossonumero,codigocedente,linhadigitavel,barracompensacao,nossonumero1,parcela,codigobarra,codigob1,verific1,codigob2,verific2,codigob3,verific3,codigob4,verific4) values (@numerodoc,@datageracao,@cpfcnpj,@valortotal,@datavencto,@banco,@descricao,@processamento,@nossonumero,@dvnossonumero,@codigocedente,@linhadigitavel,@barracompensacao,@nossonumero1,@parcela,@codigobarra,@codigob1,@verific1,@codigob2,@verific2,@codigob3,@verific3,@codigob4,@verific4)"
                        cmd.Parameters.Add("@numerodoc", MySqlDbType.Int32).Value = wKNossoNumero1
                        cmd.Parameters.Add("@datageracao", MySqlDbType.DateTime).Value = Now
                        cmd.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = wCpfcnpj
                        cmd.Parameters.Add("@valortotal", MySqlDbType.Decimal).Value = wtotal
                        cmd.Parameters.Add("@datavencto", MySqlDbType.DateTime).Value = WVencimento
                        cmd.Parameters.Add("@banco", MySqlDbType.Int32).Value = wbanco
                        ' wtipo1 only feeds the description text. For tipo 4 the text shows the
                        ' month and year typed on the form; the other tipos show the form's date
                        ' range.
                        If wtipo = "1" Then
                            wTipo1 = "Notas Emitidas"
                        End If
                        If wtipo = "2" Then
                            wTipo1 = "Serv. Tomados"
                        End If
                        If wtipo = "3" Then
                            wTipo1 = "Serv. Prestados"
                        End If
                        If wtipo = "4" Then
                            wTipo1 = "Serv. Declarados"
                        End If

                        If wtipo = "4" Then

                            cmd.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & wTipo1 & " competência: " & FrmNotaEletronica_FaturaMensal.txtmes.Text & " / " & FrmNotaEletronica_FaturaMensal.TxtAno.Text
                        Else
                            cmd.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & wTipo1 & " no período de " & FrmNotaEletronica_FaturaMensal.TxtDataIni.Text & " até " & FrmNotaEletronica_FaturaMensal.TxtDataFin.Text

                        End If
                        ' The processing key joins the literal 8, the cadastro value, the due
                        ' year, the due month and the installment with dots. Cadastro 1500, due
                        ' month 3 and installment 2 give 8.1500.<year>.3.2.
                        cmd.Parameters.Add("@processamento", MySqlDbType.VarChar, 25).Value = "8." & wKNossoNumero & "." & Year(WVencimento) & "." & Month(WVencimento) & "." & wKParcela
                        cmd.Parameters.Add("@nossonumero", MySqlDbType.Int32).Value = wKNossoNumero1
                        cmd.Parameters.Add("@dvnossonumero", MySqlDbType.Int32).Value = 0
                        cmd.Parameters.Add("@codigocedente", MySqlDbType.VarChar, 255).Value = wcedente1
                        cmd.Parameters.Add("@linhadigitavel", MySqlDbType.VarChar, 255).Value = wlinha_digitavel
                        cmd.Parameters.Add("@barracompensacao", MySqlDbType.VarChar, 255).Value = wcodigo_barras
                        cmd.Parameters.Add("@nossonumero1", MySqlDbType.VarChar, 255).Value = wnossonumero_linha
                        cmd.Parameters.Add("@parcela", MySqlDbType.Int32).Value = wKParcela
                        cmd.Parameters.Add("@codigobarra", MySqlDbType.VarChar, 255).Value = wcodigo_barras
                        ' The blocks are cut at fixed positions of the typed line: characters 1–11
                        ' with character 13 as check, 19–29 with 31, 37–47 with 49, and 55–65 with
                        ' 67. An empty typed line gives empty blocks.
                        cmd.Parameters.Add("@codigob1", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 1, 11)
                        cmd.Parameters.Add("@verific1", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 13, 1)
                        cmd.Parameters.Add("@codigob2", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 19, 11)
                        cmd.Parameters.Add("@verific2", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 31, 1)
                        cmd.Parameters.Add("@codigob3", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 37, 11)
                        cmd.Parameters.Add("@verific3", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 49, 1)
                        cmd.Parameters.Add("@codigob4", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 55, 11)
                        cmd.Parameters.Add("@verific4", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 67, 1)

                        cmd.Connection = conn_internet
                        conn_internet.Open()
                        cmd.ExecuteNonQuery()
                        conn_internet.Close()
                        cmd.Dispose()

                        ' A copy of the slip is also logged on conn, with the current user, the
                        ' chosen collection type and the period.
                        If GravaBoletos(wCpfcnpj, WIdTipoArrecadacao, WVencimento, wtotal, WDataIni, WDataFin, wKNossoNumero1, wKParcela, wtipo, nrnota) = "Erro" Then Return "Erro"
                        db.GravarControleImpressao(wKNossoNumero1, wtotal, WIdTipoArrecadacao)
                    Else
                        ' Taxpayers lacking either code are reported one at a time and get no
                        ' billing.
                        MsgBox("Erro no Cpf/Cnpj: " & wCpfcnpj & " problemas no cadastro ou código do contribuinte!")
                    End If
' All checked rows reach this label, whether they were billed, skipped or rejected.
Pula:
900:
                End If

            Next
            Return ""
        Catch ex As Exception
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Logs a generated slip in tb_notaeletronica_boletos with the current time and WkCodUsuario,
    ''' keyed by nosso número and installment. Returns "" on success and "Erro" on any failure.
    ''' </summary>
    Public Function GravaBoletos(cpfcnpj As String, id_tipo_arrecadacao As Integer, vencimento_guia As Date, valor As Decimal, periodo_ini As Date, periodo_fim As Date, nossonumero As Integer, parcela As Integer, tipo As String, nrnota As String)
        Dim cmd As New SqlCommand("", conn)
        Dim cont As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_notaeletronica_boletos(data_geracao,id_usuario,cpfcnpj,id_tipo_arrecadacao,vencimento_guia,valor,periodo_ini,periodo_fim,nossonumero,parcela,tipo,nrnota) values (@data_geracao,@id_usuario,@cpfcnpj,@id_tipo_arrecadacao,@vencimento_guia,@valor,@periodo_ini,@periodo_fim,@nossonumero,@parcela,@tipo,@nrnota)"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
            cmd.Parameters.Add("@vencimento_guia", SqlDbType.Date).Value = vencimento_guia
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@periodo_ini", SqlDbType.Date).Value = periodo_ini
            cmd.Parameters.Add("@periodo_fim", SqlDbType.Date).Value = periodo_fim
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@nrnota", SqlDbType.VarChar, 11).Value = nrnota
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the next installment: the highest parcela booked for sistema 8, this seqsistema,
    ''' year and month with both debt codes 0, plus one. If the max is 5, it returns 6. With no rows
    ''' the max is NULL, adding 1 to it throws, and the catch returns 1.
    ''' </summary>
    Public Function BuscaParcela(seqsistema As Double, ano As Integer, mes As Integer)
        Try
            Dim wcmd As New SqlCommand("", conn)
            Dim wn As Integer = 0
            wcmd.CommandText = "Select max(parcela) from tb_cadastro_financeiro WHERE sistema = 8 and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and cddivida = 0 and cdsubdivida = 0"
            wcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wn = wcmd.ExecuteScalar + 1
            conn.Close()
            Return wn
        Catch
            conn.Close()
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Returns the contribuinte code from the taxpayer's register row with notaeletronica = 'Sim'.
    ''' It returns 0 when there is no row, when the column is null or when the query fails, and
    ''' Fechamento rejects a 0.
    ''' </summary>
    Public Function BuscaContribuinte(cpfcnpj As String)
        Try
            Dim wcmd As New SqlCommand("", conn)
            Dim wn As Integer = 0
            wcmd.CommandText = "Select contribuinte from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
            wcmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            wcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wn = wcmd.ExecuteScalar
            conn.Close()
            Return wn
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Follows the same lookup pattern for codigo_isencao. A 0 here makes Fechamento skip the
    ''' exemption check.
    ''' </summary>
    Public Function BuscaTipoIsencao(cpfcnpj As String)
        Try
            Dim wcmd As New SqlCommand("", conn)
            Dim wn As Integer = 0
            wcmd.CommandText = "Select codigo_isencao from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
            wcmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            wcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wn = wcmd.ExecuteScalar
            conn.Close()
            Return wn
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Follows the same lookup for the cadastro value. Fechamento uses it as seqsistema for the
    ''' financial entries and the installment count, and a 0 rejects the taxpayer.
    ''' </summary>
    Public Function BuscaCadastro(cpfcnpj As String)
        Try
            Dim wcmd As New SqlCommand("", conn)
            Dim wn As Integer = 0
            wcmd.CommandText = "Select cadastro from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj and notaeletronica='Sim'"
            wcmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            wcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wn = wcmd.ExecuteScalar
            conn.Close()
            Return wn
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Reads the value of tributo 99 for sistema 8 in exercício WkExercicio. No row, a null value
    ''' or any failure gives 0, which adds nothing to the slips.
    ''' </summary>
    Public Function BuscaValorExpediente()
        Try
            Dim wcmd As New SqlCommand("", conn)
            Dim wn As Decimal = 0
            wcmd.CommandText = "Select valor from tb_tributos WHERE exercicio = " & WkExercicio & " and sistema = 8 and tributo = 99"
            wcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            wn = wcmd.ExecuteScalar
            conn.Close()
            Return wn
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns "N" when the regime is MEI or SIMPLES NACIONAL, or when optante_simples is "S", and
    ''' "S" otherwise. A missing register row or any failure also gives "S", so the taxpayer is
    ''' billed.
    ''' </summary>
    Public Function BuscaSimplesMEI(ByVal cpfcnpj As String)
        Dim Mensagem As String = "S"
        Try
            Dim dsNota As New DataSet
            Dim daNota As New SqlDataAdapter("Select regime,optante_simples from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj and notaeletronica='Sim'", conn)
            daNota.SelectCommand.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            daNota.Fill(dsNota)
            If dsNota.Tables(0).Rows.Count > 0 Then
                Dim wrow As DataRow = dsNota.Tables(0).Rows(0)
                If Not IsDBNull(wrow.Item("regime")) Then
                    If wrow.Item("regime") = "MEI" Or wrow.Item("regime") = "SIMPLES NACIONAL" Then
                        Mensagem = "N"
                    End If
                End If
                If Not IsDBNull(wrow.Item("optante_simples")) Then
                    If wrow.Item("optante_simples") = "S" Then
                        Mensagem = "N"
                    End If
                End If
            End If
            Return Mensagem
        Catch ex As Exception
            Return "S"
        End Try
    End Function

End Class
