Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
''' <summary>
''' Closes taxpayers' monthly service-tax requests stored in the web MySQL database.
''' VerificaSolicitacoes lists requests at situacao 0 in GridItens and prices each one with optional
''' correction, fine and interest. VerificaStatuSelecao then sends each ticked row whose linked
''' documents are all still at status 0 to Fechamento. Fechamento records the financial entries and
''' billed notes on the local SQL Server, sets the linked documents to status 3, builds the slip for
''' the chosen bank, stores it on the web side and moves the request to situacao 1. Web settings
''' come from tb_configuracao_web via ConectaInternet, and most helpers open and close the shared
''' connections around their own command.
''' </summary>
Public Class dbNotaEletronica_SoliFechamento
    ''' <summary>
    ''' Shared calculator for correction, fine and interest in VerificaSolicitacoes; Fechamento
    ''' creates its own local dbGeral instead of using this field.
    ''' </summary>
    Protected objGeral As New dbGeral
    ''' <summary>
    ''' Ticks (True) or clears (False) the seleciona cell on every row of GridItens, and that cell
    ''' decides which rows VerificaStatuSelecao processes.
    ''' </summary>
    Public Sub MarcarTodos(ByVal opcao As Boolean)
        For Each Linha As DataGridViewRow In FrmNotaEletronica_SoliFechamento.GridItens.Rows
            If opcao = True Then
                Linha.Cells("seleciona").Value = True
            Else
                Linha.Cells("seleciona").Value = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Binds CmbArrecadacao to every collection type joined to its bank, shown as bank code, bank
    ''' description and type and ordered by bank description. The value member is
    ''' tb_tipo_arrecadacao.id, the same key Fechamento uses to load bank, convenio, carteira and
    ''' agency. Any exception is swallowed, leaving the combo unbound.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim da As SqlClient.SqlDataAdapter
            Dim ds As DataSet
            da = New SqlClient.SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id order by tb_cadbanc.descricao", conn)
            ds = New DataSet
            da.Fill(ds)
            FrmNotaEletronica_SoliFechamento.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_SoliFechamento.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmNotaEletronica_SoliFechamento.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the notaeletronica row from tb_configuracao_web on the local SQL Server, passes host,
    ''' user, password, database and port to ConectaInternet, and returns its message. Returns a
    ''' validation message when host, database, user or password is empty, a setup message when the
    ''' row is missing, and 'Erro' on any exception. Unlike the Detalhamento variants, it does not
    ''' require versao.
    ''' </summary>
    Public Function AbrirConexao()
        Dim vhost_name As String = ""
        Dim vusuario As String = ""
        Dim vsenha As String = ""
        Dim vdatabase As String = ""
        Dim wMsg As String = ""
        Dim vversao As String = ""
        Dim vmetodo As String = ""
        Dim vp_autenticacao As String = ""
        Dim vporta As String = ""
        Try
            Dim ds = New DataSet
            ' Parameterised lookup of the settings row named notaeletronica; only the first
            ' returned row is used.
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    vhost_name = .Item("host_name").ToString
                    vdatabase = .Item("data_base").ToString
                    vusuario = .Item("usuario").ToString
                    vporta = .Item("porta").ToString
                    ' The stored senha value goes through Crypt before use; an empty result counts
                    ' as a missing parameter in the check below.
                    vsenha = Crypt(.Item("senha"))
                    vversao = .Item("versao").ToString
                    vmetodo = .Item("versao").ToString
                    vp_autenticacao = .Item("p_autenticacao").ToString
                    ' Any empty required field yields the validation message without attempting a
                    ' connection; otherwise ConectaInternet's reply is returned as is, and
                    ' Detalhamento treats an empty reply as success.
                    If vhost_name = "" Or vdatabase = "" Or vusuario = "" Or vsenha = "" Then
                        wMsg = "Parâmetros de configuração inválido!"
                    Else
                        ' Pumps pending window messages so the form repaints before
                        ' ConectaInternet runs on the UI thread.
                        Application.DoEvents()
                        wMsg = ConectaInternet(vhost_name, vusuario, vsenha, vdatabase, vporta)
                    End If
                End With
            Else
                wMsg = "Configurar conexão com o banco de dados web"
            End If
            AbrirConexao = wMsg
        Catch ex As Exception
            AbrirConexao = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills GridItens with every pending request joined to its taxpayer in cadfiscal, ordered by
    ''' request date. Each request is priced against the chosen payment date wvencimento, and the
    ''' three flags switch correction, fine and interest on or off independently. The web connection
    ''' is used directly, so conn_internet must already be configured and closed when this runs.
    ''' </summary>
    Public Sub VerificaSolicitacoes(ByVal wvencimento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        Dim lblValor_total_credito As String = ""
        Dim lblCadastro As String = ""
        Dim ano As Integer = 0
        Dim mes As Integer = 0
        Dim wventcimento_final As Date
        Dim wvalor_origem As Decimal = 0.0
        Dim wcorrecao As Decimal = 0.0
        Dim wmulta As Decimal = 0.0
        Dim wjuros As Decimal = 0.0
        Dim wdias As Integer = 0
        Dim wdias_diferenca As String = ""
        Try


            Dim ds = New DataSet
            Dim da As MySqlDataAdapter
            Dim wsql As String = ""
            ' Opened explicitly and held open through Fill; it is closed after the loop or in the
            ' catch, so the shared connection is closed again on both paths.
            conn_internet.Open()
            wsql = "SELECT tb_encerramento.wid,tb_encerramento.tipo,tb_encerramento.data_solicitacao,tb_encerramento.ano_ref,tb_encerramento.mes_ref,tb_encerramento.valor_total_iss,tb_encerramento.vencimento,tb_encerramento.cpfcnpj,cadfiscal.razaosocial,tb_encerramento.status FROM tb_encerramento Inner Join cadfiscal ON tb_encerramento.cpfcnpj = cadfiscal.cpfcnpj where tb_encerramento.situacao=@situacao order by tb_encerramento.data_solicitacao"
            da = New MySqlDataAdapter(wsql, conn_internet)
            ' Only requests still at situacao 0 are listed; atualiza_encerramento (called by
            ' Fechamento) and atualiza_replica set situacao 1, which drops a request from this
            ' list.
            da.SelectCommand.Parameters.Add("@situacao", MySqlDbType.Int32).Value = 0
            da.Fill(ds)
            FrmNotaEletronica_SoliFechamento.GridItens.Rows.Clear()

            Dim dgvRow As DataGridViewRow
            For Each wrow As DataRow In ds.Tables(0).Rows
                dgvRow = New DataGridViewRow()
                Dim Check As DataGridViewCheckBoxCell = New DataGridViewCheckBoxCell()
                Dim colId = New DataGridViewTextBoxCell()
                Dim colDtSol = New DataGridViewTextBoxCell()
                Dim colTipo = New DataGridViewTextBoxCell()
                Dim colRef = New DataGridViewTextBoxCell()
                Dim colValor = New DataGridViewTextBoxCell()
                Dim colVenc = New DataGridViewTextBoxCell()
                Dim colCorrecao = New DataGridViewTextBoxCell()
                Dim colTotal = New DataGridViewTextBoxCell()
                Dim colCpf = New DataGridViewTextBoxCell()
                Dim colRazao = New DataGridViewTextBoxCell()
                Dim colStatus = New DataGridViewTextBoxCell()
                ' Every new row starts ticked, so VerificaStatuSelecao processes all listed
                ' requests unless the user unticks some or MarcarTodos(False) runs.
                Check.Value = True
                dgvRow.Cells.Add(Check)
                colId.Value = wrow("wid").ToString
                colDtSol.Value = wrow("data_solicitacao").ToString
                ' wkTipo is a shared variable overwritten on each row, so after the loop it holds
                ' the raw tipo of the last request listed.
                wkTipo = wrow("tipo").ToString
                ' Maps the numeric tipo to the label shown in the grid. DetalhamentoDet,
                ' VerificaStatusWEB and Fechamento compare against these exact strings, so a label
                ' change must be made in all of them. Codes other than 1 to 4 fall back to 'Notas
                ' Emitidas'.
                lblCadastro = "Notas Emitidas"
                If wrow("tipo").ToString = "1" Then lblCadastro = "Notas Emitidas"
                If wrow("tipo").ToString = "2" Then lblCadastro = "Tomador Serviços"
                If wrow("tipo").ToString = "3" Then lblCadastro = "Prestados no Município"
                If wrow("tipo").ToString = "4" Then lblCadastro = "Declarados - Bancos, Cartórios"
                colTipo.Value = lblCadastro
                ' Reference shown as month\year, e.g. 3\2024; this is the text Fechamento receives
                ' as wreferencia and puts into the slip description.
                colRef.Value = wrow("mes_ref").ToString & "\" & wrow("ano_ref").ToString
                colValor.Value = wrow("valor_total_iss").ToString
                colVenc.Value = wrow("vencimento").ToString
                'verificar se tem competencias e correção
                ano = wrow("ano_ref").ToString
                mes = wrow("mes_ref").ToString

                If mes = 12 Then
                    mes = 1
                    ano = ano + 1
                Else
                    mes = mes + 1
                End If
                ' Builds the due date as day/month/year using the day of the chosen payment date,
                ' e.g. payment date 31/03/2024 and reference 1/2024 give '31/2/2024'. IsDate and
                ' CDate parse this string, so the result relies on the current culture reading the
                ' day first.
                lblValor_total_credito = wvencimento.Date.Day & "/" & mes & "/" & ano
                ' Steps the day back until the string is a valid date: '31/2/2024' becomes 30,
                ' then 29, which 2024 accepts, whereas 2023 would stop at 28. Days up to 28 are
                ' valid in every month, so the loop always ends, and one-digit days never reach
                ' the Substring because they parse at once.
                Do While True
                    Select Case True
                        Case IsDate(lblValor_total_credito)
                            Exit Do
                        Case Else
                            lblValor_total_credito = lblValor_total_credito.Substring(0, 2) - 1 & "/" & mes & "/" & ano
                    End Select
                Loop
                wventcimento_final = CDate(lblValor_total_credito)
                ' Starts from the ISS value of the request; when the due date has not passed, this
                ' is also the value shown as the corrected total.
                wvalor_origem = CDec(wrow("valor_total_iss").ToString)
                'verificar se o vencimento já passou
                If wventcimento_final < wvencimento Then
                    If chcorrecao = True Then
                        ' Correction is added to the base first, so the fine and interest below
                        ' are computed on the corrected value.
                        wcorrecao = CDec(objGeral.CalculaCorrecao(wventcimento_final, wvencimento, wvalor_origem))
                        wvalor_origem = wvalor_origem + wcorrecao
                    Else
                        wvalor_origem = wvalor_origem
                    End If
                    ' Counts calendar days late, e.g. due 10/02 and paid 15/02 gives 5; this count
                    ' is what CalculaMulta and CalculaJuros receive.
                    wdias_diferenca = DateDiff(DateInterval.Day, wventcimento_final, wvencimento)
                    wdias = wdias_diferenca
                    ' Weekday with its default first day returns 1 for Sunday and 7 for Saturday.
                    ' A due date on a weekend paid at most two days later therefore has its day
                    ' count zeroed: due Saturday 10/02 and paid Monday 12/02 gives 2, so wdias
                    ' becomes 0. Only wdias changes; the date comparison above has already routed
                    ' the request into this block.
                    If wdias <= 2 Then
                        Dim wdia_semana As Integer
                        wdia_semana = Weekday(wventcimento_final)
                        If wdia_semana = 1 Or wdia_semana = 7 Then
                            wdias = 0
                        End If
                    End If
                    If chmulta = True Then
                        ' The fine receives the corrected running value and, as its last argument,
                        ' the original uncorrected ISS taken again from the row.
                        wmulta = CDec(objGeral.CalculaMulta(wventcimento_final, wvencimento, wvalor_origem, wdias, "", 0, CDec(wrow("valor_total_iss").ToString)))
                    Else
                        wmulta = 0
                    End If
                    ' The fine is added even when it is 0, so the running value is ISS plus
                    ' correction plus fine before interest is applied.
                    wvalor_origem = wvalor_origem + wmulta
                    If chjuros = True Then
                        ' The first character of the shared WkAcumulaMulta setting picks the
                        ' interest base: '1' takes the running value minus the fine (ISS plus
                        ' correction), and anything else includes the fine. With ISS 1000,
                        ' correction 20 and fine 20, the base is 1020 or 1040.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wjuros = CDec(objGeral.CalculaJuros(wventcimento_final, wvencimento, wvalor_origem - wmulta, wdias, "", 0))
                        Else
                            wjuros = CDec(objGeral.CalculaJuros(wventcimento_final, wvencimento, wvalor_origem, wdias, "", 0))
                        End If
                    Else
                        wjuros = 0
                    End If
                    wvalor_origem = wvalor_origem + wjuros
                End If
                ' Total due placed in the corrected column: the ISS plus correction, fine and
                ' interest when overdue, or the plain ISS otherwise. VerificaStatuSelecao later
                ' subtracts the valor cell from this to get the surcharge.
                colCorrecao.Value = wvalor_origem
                colCpf.Value = wrow("cpfcnpj").ToString
                colRazao.Value = wrow("razaosocial").ToString
                colStatus.Value = wrow("status").ToString
                ' After the checkbox, cells are added by position: id, tipo label, reference, ISS
                ' value, due date, an unset cell, the corrected total, cpfcnpj, name and status.
                ' VerificaStatuSelecao reads seleciona, id, tipo, referencia, valor, corrigido and
                ' cpfcnpj by column name, so the grid's column order must match this sequence.
                dgvRow.Cells.Add(colId)
                dgvRow.Cells.Add(colTipo)
                dgvRow.Cells.Add(colRef)
                dgvRow.Cells.Add(colValor)
                dgvRow.Cells.Add(colVenc)
                dgvRow.Cells.Add(colTotal)
                dgvRow.Cells.Add(colCorrecao)
                dgvRow.Cells.Add(colCpf)
                dgvRow.Cells.Add(colRazao)
                dgvRow.Cells.Add(colStatus)
                FrmNotaEletronica_SoliFechamento.GridItens.Rows.Add(dgvRow)
                ' Lets the form repaint as each row arrives, since the whole list is built on the
                ' UI thread.
                Application.DoEvents()
            Next
            conn_internet.Close()

        Catch ex As Exception
            ' On failure the message is shown and the connection closed; rows already added stay
            ' in the grid.
            MsgBox(ex.Message)
            conn_internet.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Shows in grid the documents behind request id. It reads the web settings as AbrirConexao
    ''' does, additionally requiring versao, then connects through ConectaInternet and runs
    ''' DetalhamentoDet with the tipo label, but only when that connection returns an empty message.
    ''' Returns DetalhamentoDet's empty string on success, a message otherwise, or 'Erro' on
    ''' exception.
    ''' </summary>
    Public Function Detalhamento(ByVal grid As DataGridView, ByVal id As Double, ByVal tipo As String)
        Dim vhost_name As String = ""
        Dim vusuario As String = ""
        Dim vsenha As String = ""
        Dim vdatabase As String = ""
        Dim vporta As String = ""
        Dim wMsg As String = ""
        Dim vversao As String = ""
        Dim vmetodo As String = ""
        Dim vp_autenticacao As String = ""
        Try
            Dim ds = New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    vhost_name = .Item("host_name").ToString
                    vdatabase = .Item("data_base").ToString
                    vusuario = .Item("usuario").ToString
                    vporta = .Item("porta").ToString
                    vsenha = Crypt(.Item("senha"))
                    vversao = .Item("versao").ToString
                    vmetodo = .Item("versao").ToString
                    vp_autenticacao = .Item("p_autenticacao").ToString
                    ' Unlike AbrirConexao, an empty versao also blocks the connection here.
                    If vhost_name = "" Or vdatabase = "" Or vusuario = "" Or vsenha = "" Or vversao = "" Then
                        wMsg = "Parâmetros de configuração inválido!"
                    Else
                        wMsg = ConectaInternet(vhost_name, vusuario, vsenha, vdatabase, vporta)
                        If wMsg = "" Then
                            wMsg = DetalhamentoDet(grid, id, tipo)
                        End If
                    End If
                End With
            Else
                wMsg = "Configurar conexão com o banco de dados web"
            End If
            Detalhamento = wMsg
        Catch ex As Exception
            Detalhamento = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as Detalhamento, but shows the reply history of request id through
    ''' DetalhamentoDetReplica.
    ''' </summary>
    Public Function DetalhamentoReplica(ByVal grid As DataGridView, ByVal id As Double)
        Dim vhost_name As String = ""
        Dim vusuario As String = ""
        Dim vsenha As String = ""
        Dim vdatabase As String = ""
        Dim vporta As String = ""
        Dim wMsg As String = ""
        Dim vversao As String = ""
        Dim vmetodo As String = ""
        Dim vp_autenticacao As String = ""
        Try
            Dim ds = New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                With ds.Tables(0).Rows(0)
                    vhost_name = .Item("host_name").ToString
                    vdatabase = .Item("data_base").ToString
                    vusuario = .Item("usuario").ToString
                    vsenha = Crypt(.Item("senha"))
                    ' Here the port is read as plain text, while the password goes through Crypt,
                    ' before both are passed to ConectaInternet.
                    vporta = .Item("porta").ToString
                    vversao = .Item("versao").ToString
                    vmetodo = .Item("versao").ToString
                    vp_autenticacao = .Item("p_autenticacao").ToString
                    If vhost_name = "" Or vdatabase = "" Or vusuario = "" Or vsenha = "" Or vversao = "" Then
                        wMsg = "Parâmetros de configuração inválido!"
                    Else
                        wMsg = ConectaInternet(vhost_name, vusuario, vsenha, vdatabase, vporta)
                        If wMsg = "" Then
                            wMsg = DetalhamentoDetReplica(grid, id)
                        End If
                    End If
                End With
            Else
                wMsg = "Configurar conexão com o banco de dados web"
            End If
            DetalhamentoReplica = wMsg
        Catch ex As Exception
            DetalhamentoReplica = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Loads the documents linked to request id through tb_encerramento_det and binds them to grid,
    ''' picking the query by tipo label. Notas Emitidas gives one row per note. Tomador Serviços and
    ''' Prestados no Município share one escrituracao query with one row per service item, and
    ''' Declarados joins declaracao_servicos with its items. Returns '' on success and 'Erro' on
    ''' exception.
    ''' </summary>
    Public Function DetalhamentoDet(ByVal grid As DataGridView, ByVal id As Double, ByVal tipo As String)
        Dim cmd As MySqlCommand
        Dim da As MySqlDataAdapter
        Dim ds As New DataSet
        Dim wsql As String = ""
        Dim retorno As Integer
        Try
            If tipo = "Notas Emitidas" Then
                wsql = "SELECT tb_encerramento_det.id_encerramento,notas_emitidas.CODIGONF,notas_emitidas.DATAEMISSAO,notas_emitidas.DATACANCELAMENTO,notas_emitidas.STATUSNF,notas_emitidas.CPFCNPJDEST,notas_emitidas.RAZAOSOCIAL,notas_emitidas.INSCRMUNICIPAL,notas_emitidas.INSCREST,notas_emitidas.EMAIL,notas_emitidas.ENDERECO,notas_emitidas.NUMERO,notas_emitidas.COMPLEMENTO,notas_emitidas.BAIRRO,notas_emitidas.CIDADE,notas_emitidas.ESTADO,notas_emitidas.CEP,notas_emitidas.TELEFONE,notas_emitidas.DESCONTOINCONDICIONAL,notas_emitidas.OUTROSDESCONTOS,notas_emitidas.PISBASE,notas_emitidas.PISALIQUOTA,notas_emitidas.COFINSBASE,notas_emitidas.COFINSALIQUOTA,notas_emitidas.CSLLBASE,notas_emitidas.CSLLALIQUOTA,notas_emitidas.INSSBASE,notas_emitidas.INSSALIQUOTA,notas_emitidas.IRRFBASE,notas_emitidas.IRRFALIQUOTA,notas_emitidas.VALORLIQUIDOAPAGAR,notas_emitidas.VALORDOCUMENTO,notas_emitidas.VALORISSQN,notas_emitidas.VALORRETIDO,notas_emitidas.VALORRECOLHER "
                wsql += "FROM tb_encerramento_det INNER JOIN notas_emitidas ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If tipo = "Tomador Serviços" Or tipo = "Prestados no Município" Then
                wsql = "SELECT tb_encerramento_det.id_encerramento, escrituracao.CPFCNPJPREST, escrituracao.NOMEPREST,escrituracao.ENDPREST,escrituracao.NUMEROPREST,escrituracao.CIDADEPREST,escrituracao.ESTADOPREST,escrituracao.BAIRROPREST,escrituracao.CEPPREST,escrituracao.TELEFONEPREST,escrituracao.CODIGONF,escrituracao.SERIENF,escrituracao.DATAEMISSAO,escrituracao.DATACANCELAMENTO,escrituracao.STATUSNF,escrituracao.DATAESCRITURACAO,escrituracao_itens.DESCRICAOSERVICO,escrituracao_itens.VALOR,escrituracao_itens.ALIQUOTA,escrituracao_itens.VALORISS,escrituracao_itens.RETIDO "
                wsql += " from tb_encerramento_det INNER JOIN escrituracao ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE INNER JOIN escrituracao_itens ON escrituracao.NUMEROCONTROLE = escrituracao_itens.NUMEROCONTROLE  WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If tipo = "Declarados - Bancos, Cartórios" Then
                wsql = "SELECT tb_encerramento_det.id_encerramento,declaracao_servicos.MES_COMPETENCIA,declaracao_servicos.ANO_COMPETENCIA,declaracao_servicos.DATACANCELAMENTO,declaracao_servicos.STATUSNF,declaracao_servicos.VALORTOTALBASE,declaracao_servicos.VALORRECOLHER,itens_declaracao.ATIVIDADE,itens_declaracao.DESCRICAOSERVICO,itens_declaracao.ALIQUOTA,itens_declaracao.VALORSERVICO,itens_declaracao.ISSSERVICO "
                wsql += "FROM tb_encerramento_det INNER JOIN declaracao_servicos ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE INNER JOIN itens_declaracao ON declaracao_servicos.NUMEROCONTROLE = itens_declaracao.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            ' With a label matching none of the four, wsql stays empty and the fill fails inside
            ' the inner block, leaving the DataSet without tables; Tables(0) below then throws and
            ' the method returns 'Erro'.
            cmd = New MySqlCommand(wsql, conn_internet)
            Try
                conn_internet.Open()
                cmd.Parameters.Add("id", MySqlDbType.Double).Value = id
                da = New MySqlDataAdapter(cmd)
                ' Constraint checks are off so the joined rows load as returned, including
                ' document columns repeated across multi-item joins.
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " + ex.Message)
            Catch oObjException As System.Exception
                MsgBox(oObjException.Message)
            Finally
                conn_internet.Close()
                cmd.Dispose()
            End Try
            ' Binds to the first table of the DataSet. The header texts below are applied by
            ' column index, so they depend on the exact SELECT column order above.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()

            If tipo = "Notas Emitidas" Then
                grid.Columns(0).HeaderText = "ID."
                grid.Columns(1).HeaderText = "Nota N.º"
                grid.Columns(2).HeaderText = "Emissão"
                grid.Columns(3).HeaderText = "Cancelada"
                grid.Columns(4).HeaderText = "ST"
                grid.Columns(5).HeaderText = "Tomador"
                grid.Columns(6).HeaderText = "Razão Social\Nome"
                grid.Columns(7).HeaderText = "Inscr. Municipal"
                grid.Columns(8).HeaderText = "Insrc. Estadual"
                grid.Columns(9).HeaderText = "Email"
                grid.Columns(10).HeaderText = "Endereço"
                grid.Columns(11).HeaderText = "Numero"
                grid.Columns(12).HeaderText = "Comple."
                grid.Columns(13).HeaderText = "Bairro"
                grid.Columns(14).HeaderText = "Cidade"
                grid.Columns(15).HeaderText = "UF"
                grid.Columns(16).HeaderText = "CEP"
                grid.Columns(17).HeaderText = "Telefone"
                grid.Columns(18).HeaderText = "Desc. Incondicional"
                grid.Columns(19).HeaderText = "Outros Desc."
                grid.Columns(20).HeaderText = "Base Pis"
                grid.Columns(21).HeaderText = "Aliquota Pis"
                grid.Columns(22).HeaderText = "Base COFINS"
                grid.Columns(23).HeaderText = "Aliquota COFINS"
                grid.Columns(24).HeaderText = "Base CSLL"
                grid.Columns(25).HeaderText = "Aliquota CSLL"
                grid.Columns(26).HeaderText = "Base INSS"
                grid.Columns(27).HeaderText = "Aliquota INSS"
                grid.Columns(28).HeaderText = "Base IRRF"
                grid.Columns(29).HeaderText = "Aliquota IRRF"
                grid.Columns(30).HeaderText = "Valor Liquido"
                grid.Columns(31).HeaderText = "Valor Documento"
                grid.Columns(32).HeaderText = "Valor ISSQN"
                grid.Columns(33).HeaderText = "Valor Retido"
                grid.Columns(34).HeaderText = "Valor Recolher"
            End If
            ' Both escrituracao labels use the same query and columns; their header sets differ
            ' only in column 1, which names the prestador or the tomador.
            If tipo = "Tomador Serviços" Then
                grid.Columns(0).HeaderText = "ID."
                grid.Columns(1).HeaderText = "CPF\CNPJ Prestador"
                grid.Columns(2).HeaderText = "Prestador"
                grid.Columns(3).HeaderText = "Endereço"
                grid.Columns(4).HeaderText = "N.º"
                grid.Columns(5).HeaderText = "Cidade"
                grid.Columns(6).HeaderText = "UF"
                grid.Columns(7).HeaderText = "Bairro"
                grid.Columns(8).HeaderText = "CEP"
                grid.Columns(9).HeaderText = "Telefone"
                grid.Columns(10).HeaderText = "N.º Nota"
                grid.Columns(11).HeaderText = "Série"
                grid.Columns(12).HeaderText = "Data Emissão"
                grid.Columns(13).HeaderText = "Cancelada"
                grid.Columns(14).HeaderText = "Status"
                grid.Columns(15).HeaderText = "Dt. Escrituração"
                grid.Columns(16).HeaderText = "Descrição"
                grid.Columns(17).HeaderText = "Valor"
                grid.Columns(18).HeaderText = "Aliquota"
                grid.Columns(19).HeaderText = "Valor ISSQN."
                grid.Columns(20).HeaderText = "Retido"
            End If
            If tipo = "Prestados no Município" Then
                grid.Columns(0).HeaderText = "ID."
                grid.Columns(1).HeaderText = "CPF\CNPJ Tomador"
                grid.Columns(2).HeaderText = "Prestador"
                grid.Columns(3).HeaderText = "Endereço"
                grid.Columns(4).HeaderText = "N.º"
                grid.Columns(5).HeaderText = "Cidade"
                grid.Columns(6).HeaderText = "UF"
                grid.Columns(7).HeaderText = "Bairro"
                grid.Columns(8).HeaderText = "CEP"
                grid.Columns(9).HeaderText = "Telefone"
                grid.Columns(10).HeaderText = "N.º Nota"
                grid.Columns(11).HeaderText = "Série"
                grid.Columns(12).HeaderText = "Data Emissão"
                grid.Columns(13).HeaderText = "Cancelada"
                grid.Columns(14).HeaderText = "Status"
                grid.Columns(15).HeaderText = "Dt. Escrituração"
                grid.Columns(16).HeaderText = "Descrição"
                grid.Columns(17).HeaderText = "Valor"
                grid.Columns(18).HeaderText = "Aliquota"
                grid.Columns(19).HeaderText = "Valor ISSQN."
                grid.Columns(20).HeaderText = "Retido"
            End If
            If tipo = "Declarados - Bancos, Cartórios" Then
                grid.Columns(0).HeaderText = "ID."
                grid.Columns(1).HeaderText = "Mês Competência"
                grid.Columns(2).HeaderText = "Ano Competência"
                grid.Columns(3).HeaderText = "Cancelada"
                grid.Columns(4).HeaderText = "ST"
                grid.Columns(5).HeaderText = "Valor Base Total"
                grid.Columns(6).HeaderText = "Valor Total Recolher"
                grid.Columns(7).HeaderText = "Atividade"
                grid.Columns(8).HeaderText = "Descrição"
                grid.Columns(9).HeaderText = "Aliquota"
                grid.Columns(10).HeaderText = "Vlr. Serviço"
                grid.Columns(11).HeaderText = "Vlr. ISSQN"
            End If
            DetalhamentoDet = ""
        Catch ex As Exception
            DetalhamentoDet = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Binds grid to a request's reply history from tb_encerramento_replicas in insertion order (by
    ''' id), renames the four columns with the tipo column shown as the sender, and sizes the
    ''' columns to their content. Returns '' or 'Erro'.
    ''' </summary>
    Public Function DetalhamentoDetReplica(ByVal grid As DataGridView, ByVal id As Double)
        Dim cmd As MySqlCommand
        Dim da As MySqlDataAdapter
        Dim ds As New DataSet
        Dim wsql As String = ""
        Try

            wsql = "SELECT id_encerramento,data,tipo,descricao from tb_encerramento_replicas where id_encerramento=@id order by id"
            cmd = New MySqlCommand(wsql, conn_internet)
            Try
                conn_internet.Open()
                cmd.Parameters.Add("id", MySqlDbType.Double).Value = id
                da = New MySqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " + ex.Message)
            Catch oObjException As System.Exception
                MsgBox(oObjException.Message)
            Finally
                conn_internet.Close()
                cmd.Dispose()
            End Try
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString()
            grid.Columns(0).HeaderText = "ID."
            grid.Columns(1).HeaderText = "Data"
            grid.Columns(2).HeaderText = "Enviado por:"
            grid.Columns(3).HeaderText = "Descrição"
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            DetalhamentoDetReplica = ""
        Catch ex As Exception
            DetalhamentoDetReplica = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Processes each ticked row of GridItens in order. VerificaStatusWEB counts linked documents
    ''' whose status is no longer 0. A non-numeric reply stops the loop with an error message, a
    ''' nonzero count unticks the row and warns, and a zero count sends the row to Fechamento with
    ''' its ISS value and surcharge. Any Fechamento error also stops the loop.
    ''' </summary>
    Public Function VerificaStatuSelecao(ByVal WVencimento As Date, ByVal WExpediente As Boolean, ByVal WIdTipoArrecadacao As Integer)
        Dim wid As Double = 0
        Dim tipo As String = ""
        Dim retorno As String = ""
        Dim wreplica As String = ""
        Dim wreferencia As String = ""
        Dim corrigido As Decimal = 0


        Dim valor_original As Decimal = 0
        Dim juros As Decimal = 0

        Try

            For Each Linha As DataGridViewRow In FrmNotaEletronica_SoliFechamento.GridItens.Rows
                ' Only ticked rows are checked; unticked rows are skipped without touching the web
                ' database.
                If Linha.Cells("seleciona").Value = True Then
                    retorno = ""
                    wid = Linha.Cells("id").Value
                    tipo = Linha.Cells("tipo").Value
                    wreferencia = Linha.Cells("referencia").Value
                    retorno = VerificaStatusWEB(wid, tipo)
                    ' VerificaStatusWEB returns 'Erro' on failure, so a non-numeric reply ends the
                    ' whole batch; rows already closed earlier in the loop stay closed.
                    If IsNumeric(retorno) = False Then
                        retorno = "Ocorreu algum erro na solicitação! id: " & wid
                        Exit For
                    End If
                    If retorno <> "0" Then
                        MsgBox("ID: " & wid & " com problemas na solicitação!")
                        ' Unticking keeps the row out of any later run over the same grid.
                        Linha.Cells("seleciona").Value = False
                        wreplica = "S"
                    Else
                        corrigido = Linha.Cells("corrigido").Value
                        valor_original = Linha.Cells("valor").Value
                        ' All surcharges travel as one amount, corrected total minus original ISS:
                        ' corrigido 1150.00 and valor 1000.00 give 150.00, which Fechamento
                        ' records under code 10.
                        juros = CDec(Linha.Cells("corrigido").Value) - CDec(Linha.Cells("valor").Value)
                        ' Passes the original ISS from the valor cell together with the row's
                        ' cpfcnpj and referencia; the tipo is still the grid label here.
                        retorno = Fechamento(WVencimento, WExpediente, WIdTipoArrecadacao, tipo, wid, Linha.Cells("cpfcnpj").Value, valor_original, juros, wreferencia)
                        If retorno <> "" Then
                            MsgBox("Ocorreu algum erro na solicitação!, contate o suporte técnico informando o id: " & wid)
                            Exit For
                        End If
                    End If

                End If
                Application.DoEvents()
            Next
            ' A successful Fechamento leaves retorno empty, and this mapping also treats a
            ' leftover zero count as success. If the last ticked row was skipped for a nonzero
            ' count, that count string is what the caller receives.
            If retorno = "0" Then
                retorno = ""
            End If
            VerificaStatuSelecao = retorno
        Catch ex As Exception
            VerificaStatuSelecao = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Closes one request: it converts the tipo label to its code 1 to 4 and adds the optional
    ''' expediente fee. When the taxpayer has both a contribuinte and a cadastro code, it writes the
    ''' financial entries, the billed notes, the web document statuses, the bank slip and its local
    ''' log. The request is then set to situacao 1 with the slip number and total. Returns '' or
    ''' 'Erro Rotina Fechamento'; steps already executed are not undone by a later failure.
    ''' </summary>
    Public Function Fechamento(ByVal WVencimento As Date, ByVal WExpediente As Boolean, ByVal WIdTipoArrecadacao As Integer, ByVal wtipo As String, ByVal wid As Double, ByVal cpfcnpj As String, ByVal valor_iss As Decimal, ByVal valor_juros As Decimal, ByVal wreferencia As String)
        Dim objGeral = New dbGeral
        Dim objBarraBBSR As New dbBarraBBSemRegistro
        Dim objBarraficaFederalSR As New dbBarraCaixaFederalSR
        Dim ObjBarraCaixaFederalRG As New dbBarraCaixaFederalRG
        Dim objBarra033SR As New dbBarra033SemRegistro
        Dim objBarraBBC240 As New dbBarra237SemRegistro
        Dim ObjDbArrecadacao As New dbArrecadacao
        Dim objBarra033_240 As New dbBarra033_240
        Dim objBarra033_240REG As New dbBarra033_240REG
        Dim wdescricao As String = ""
        Dim vtipo_impressao As String = ""
        Dim ws As ArrayList = New ArrayList
        Dim wseqcontr As Integer = 0
        Dim wseqsist As Double = 0
        Dim parcela As Integer = 0
        Dim wvalor_total As Decimal = 0
        Dim wnossonumero As Integer = 0
        Dim wbanco As String = ""
        Dim wtipo_impressao As String = ""
        Dim wcodigo_cedente As String = ""
        Dim wconvenio_cedente As String = ""
        Dim wcarteira As String = ""
        Dim wagencia As String = ""
        Dim wconta As String = ""
        Dim wcodigobarra As String = ""
        Dim wlinha_digitavel As String = ""
        Dim wNossoNumero_Agencia_codcedente As String = ""
        Dim wvaloricms As Decimal = 0
        Dim wrecebe_aposvencto As String = ""
        Dim wsegmento As String = ""
        Try
            ' Fechamento receives the grid label, so it is turned back into the code used by
            ' GravaNotasFaturadas, the status update and the slip description.
            If wtipo = "Notas Emitidas" Then wtipo = "1"
            If wtipo = "Tomador Serviços" Then wtipo = "2"
            If wtipo = "Prestados no Município" Then wtipo = "3"
            If wtipo = "Declarados - Bancos, Cartórios" Then wtipo = "4"
            If WExpediente = True Then
                ' The fee is the tb_tributos value for the current exercise, system 8 and tributo
                ' 99, or 0 when no row exists.
                wvaloricms = BuscaValorExpediente()
            Else
                wvaloricms = 0
            End If
            ' Slip total, e.g. ISS 1000.00 + surcharge 150.00 + fee 5.00 = 1155.00.
            wvalor_total = valor_iss + valor_juros + wvaloricms

            wseqcontr = BuscaContribuinte(cpfcnpj)
            wseqsist = BuscaCadastro(cpfcnpj)
            ' Both lookups return 0 when the cpfcnpj has no row or the query fails, and then
            ' nothing is billed.
            If wseqcontr <> 0 And wseqsist <> 0 Then
                wnossonumero = objGeral.BuscaNossoNumero
                ' The parcel number is one past the highest already recorded for this register in
                ' the due date's year and month, so a second closing due in the same month becomes
                ' parcel 2.
                parcela = BuscaParcela(wseqsist, Year(WVencimento), Month(WVencimento))
                ' The header entry carries the full total and the nosso número. The detail entries
                ' below split it into code 1 for the ISS, code 10 for the surcharge and code 99
                ' for the fee, the last two only when nonzero. Code 99 matches the tributo
                ' BuscaValorExpediente reads, and system 8 matches BuscaParcela's filter and the
                ' processamento text below.
                objGeral.GravarFinanceiro(wseqcontr, 8, wseqsist, Year(WVencimento), Month(WVencimento), parcela, 0, 0, wvalor_total, WVencimento, wnossonumero)
                objGeral.GravarFinanceiroSeq(8, wseqsist, Year(WVencimento), Month(WVencimento), parcela, 0, 0, 1, valor_iss, WVencimento)
                If valor_juros <> 0 Then objGeral.GravarFinanceiroSeq(8, wseqsist, Year(WVencimento), Month(WVencimento), parcela, 0, 0, 10, valor_juros, WVencimento)
                If wvaloricms <> 0 Then objGeral.GravarFinanceiroSeq(8, wseqsist, Year(WVencimento), Month(WVencimento), parcela, 0, 0, 99, wvaloricms, WVencimento)

                ' Records the linked documents locally while their web status is still 0, before
                ' the update below changes it.
                If GravaNotasFaturadas(wid, wtipo, cpfcnpj, wnossonumero) <> "" Then Return "Erro Rotina Fechamento"

                Dim cmd_2 As MySqlCommand
                cmd_2 = New MySqlCommand("", conn_internet)
                ' Sets the request's linked documents still at status 0 to status 3. Afterwards
                ' VerificaStatusWEB counts them as nonzero, so the same request cannot pass its
                ' check again. Codes 2 and 3 update the same escrituracao table.
                If wtipo = "1" Then
                    cmd_2.CommandText = "update notas_emitidas  INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE set notas_emitidas.statusnf=3 WHERE tb_encerramento_det.id_encerramento = @id and notas_emitidas.statusnf = 0"
                End If
                If wtipo = "2" Then
                    cmd_2.CommandText = "update escrituracao INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE set escrituracao.statusnf=3  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf =0"
                End If
                If wtipo = "3" Then
                    cmd_2.CommandText = "update escrituracao INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE set escrituracao.statusnf=3  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf =0"
                End If
                If wtipo = "4" Then
                    cmd_2.CommandText = "update declaracao_servicos  INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE set declaracao_servicos.statusnf=3 WHERE tb_encerramento_det.id_encerramento = @id and declaracao_servicos.statusnf = 0"
                End If

                cmd_2.Parameters.Add("@id", MySqlDbType.Double).Value = wid
                cmd_2.Connection = conn_internet

                ' The shared connection may still be open from an earlier step, so it is closed
                ' before being opened for this update.
                If conn_internet.State = ConnectionState.Open Then conn_internet.Close()
                conn_internet.Open()
                cmd_2.ExecuteNonQuery()
                conn_internet.Close()

                '////////////////////////////inicio da impressao
                Dim ds_TipoArrecadacao = New DataSet
                ' Loads the chosen collection type together with its bank code (banc). With no
                ' matching row, Rows(0) throws after the financial and status writes above have
                ' already been made, and the method returns its error string.
                Dim da_TipoArrecadacao As New SqlClient.SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & WIdTipoArrecadacao & "", conn)
                da_TipoArrecadacao.Fill(ds_TipoArrecadacao)
                With ds_TipoArrecadacao.Tables(0).Rows(0)
                    wbanco = .Item("banc").ToString
                    wtipo_impressao = .Item("tipo").ToString
                    wconvenio_cedente = .Item("convenio_cedente").ToString
                    wcarteira = .Item("carteira").ToString
                    wagencia = .Item("agencia").ToString
                    wconta = .Item("conta").ToString
                    wrecebe_aposvencto = .Item("recebe_aposvencto").ToString
                    wsegmento = .Item("segmento").ToString
                End With
                ' Each bank and print-type pair has its own generator. Each returns a list whose
                ' first item is the barcode and second the digitable line, and some also use the
                ' third item in the printed nosso número. When no branch matches, the barcode, the
                ' line and wcodigo_cedente stay empty. For bank 001, nosso número 1234 is padded
                ' to '0000001234' and prefixed with the convenio.
                If wbanco = "001" And wtipo_impressao = "Cobrança Sem Registro" Then
                    ws = objBarraBBSR.GerarBoleto(wnossonumero, wvalor_total, WVencimento, wconvenio_cedente, wcarteira)
                    wcodigo_cedente = wnossonumero
                    wcodigo_cedente = wcodigo_cedente.PadLeft(10, "0"c)
                    wcodigo_cedente = wconvenio_cedente & wcodigo_cedente
                    wNossoNumero_Agencia_codcedente = wagencia & " / " & wconvenio_cedente
                    wcodigobarra = ws(0).ToString
                    wlinha_digitavel = ws(1).ToString
                End If
                ' Bank 237 prints the carteira, the nosso número padded to 11 digits and the
                ' generator's third item after a hyphen, e.g. carteira 09 and 1234 give '09 /
                ' 00000001234-' followed by that item.
                If wbanco = "237" And wtipo_impressao = "Cobrança Sem Registro" Then
                    ws = objBarraBBC240.GerarBoleto(wnossonumero, wvalor_total, WVencimento, wconvenio_cedente, wcarteira, wagencia, "Cobrança Sem Registro", "")
                    wcodigo_cedente = wnossonumero
                    wcodigo_cedente = wcodigo_cedente.PadLeft(11, "0"c)
                    wcodigo_cedente = wcarteira & " / " & wcodigo_cedente & "-" & ws(2).ToString
                    wNossoNumero_Agencia_codcedente = wagencia & " / " & wconvenio_cedente
                    wcodigobarra = ws(0).ToString
                    wlinha_digitavel = ws(1).ToString
                End If
                ' Bank 033 slips print the nosso número followed by a space and the generator's
                ' third item.
                If wbanco = "033" And wtipo_impressao = "Cobrança Sem Registro" Then
                    ws = objBarra033SR.GerarBoleto(wnossonumero, wvalor_total, WVencimento, wagencia, wconvenio_cedente, wcarteira)
                    wcodigo_cedente = wnossonumero
                    wcodigo_cedente = wcodigo_cedente & " " & ws(2).ToString
                    wNossoNumero_Agencia_codcedente = wagencia & " / " & wconvenio_cedente
                    wcodigobarra = ws(0).ToString
                    wlinha_digitavel = ws(1).ToString
                End If
                ' Both 240-position variants of bank 033 share the same display format; only the
                ' generator object differs.
                If wbanco = "033" And (wtipo_impressao = "Cobrança 240 Posições" Or wtipo_impressao = "Cob. Reg. 240 Posições Santander") Then
                    If wtipo_impressao = "Cobrança 240 Posições" Then ws = objBarra033_240.GERARBOLETO(wagencia, wconvenio_cedente, wnossonumero, wvalor_total, WVencimento)
                    If wtipo_impressao = "Cob. Reg. 240 Posições Santander" Then ws = objBarra033_240REG.GERARBOLETO(wagencia, wconvenio_cedente, wnossonumero, wvalor_total, WVencimento)
                    wcodigo_cedente = wnossonumero
                    wcodigo_cedente = wcodigo_cedente & " " & ws(2).ToString
                    wNossoNumero_Agencia_codcedente = wagencia & " / " & wconvenio_cedente
                    wcodigobarra = ws(0).ToString
                    wlinha_digitavel = ws(1).ToString
                End If
                ' Bank 104 takes the printed nosso número straight from the third item and splits
                ' the convenio after its sixth digit: convenio 1234567 at agency 0001 gives
                ' '0001/123456-7'.
                If wbanco = "104" And wtipo_impressao = "Cobrança Sem Registro" Then
                    ws = objBarraficaFederalSR.MontarBarra(wagencia, wconvenio_cedente, wnossonumero, wvalor_total, WVencimento)
                    wcodigo_cedente = ws(2).ToString
                    wNossoNumero_Agencia_codcedente = wagencia & "/" & Mid(wconvenio_cedente, 1, 6) & "-" & Mid(wconvenio_cedente, 7, 1)
                    wcodigobarra = ws(0).ToString
                    wlinha_digitavel = ws(1).ToString
                End If
                ' This variant applies only when the print type is 240 positions and the carteira
                ' is exactly 'RG'; other carteiras get no barcode.
                If wbanco = "104" And wtipo_impressao = "Cobrança 240 Posições" And wcarteira = "RG" Then
                    ws = ObjBarraCaixaFederalRG.MontarBarra(wagencia, wconvenio_cedente, wnossonumero, wvalor_total, WVencimento)
                    wcodigo_cedente = ws(2).ToString
                    wNossoNumero_Agencia_codcedente = wagencia & "/" & Mid(wconvenio_cedente, 1, 6) & "-" & Mid(wconvenio_cedente, 7, 1)
                    wcodigobarra = ws(0).ToString
                    wlinha_digitavel = ws(1).ToString
                End If
                ' The Arrecadação type is matched on print type alone, whatever the bank. The
                ' barcode is built from the convenio, total, nosso número, due date and the type's
                ' recebe_aposvencto and segmento, and the digitable line is derived from that
                ' barcode.
                If wtipo_impressao = "Arrecadação" Then
                    wcodigobarra = ObjDbArrecadacao.GERACODIGODEBARRA(wconvenio_cedente, wvalor_total, wnossonumero, WVencimento, 1, wrecebe_aposvencto, wsegmento)
                    wlinha_digitavel = ObjDbArrecadacao.LinhaDigitavel(wcodigobarra)
                    wcodigo_cedente = wnossonumero
                    wcodigo_cedente = wcodigo_cedente
                    wNossoNumero_Agencia_codcedente = wagencia & " / " & wconvenio_cedente
                End If
                ' When the shared wkCodBarInativo flag is 'Sim', the slip is stored without
                ' barcode or digitable line, and the block fields below become empty strings.
                If wkCodBarInativo = "Sim" Then
                    wcodigobarra = ""
                    wlinha_digitavel = ""
                End If
                Dim cmd As New MySqlCommand("", conn_internet)
                ' Inserts the slip into the web boletos table, using the nosso número as the
                ' document number.
                cmd.CommandText = "Insert into boletos(numerodoc,datageracao,cpfcnpj,valortotal,datavencto,banco,descricao,processamento,nossonumero,dvnossonumero,codigocedente,linhadigitavel,barracompensacao,nossonumero1,parcela,codigobarra,codigob1,verific1,codigob2,verific2,codigob3,verific3,codigob4,verific4) values (@numerodoc,@datageracao,@cpfcnpj,@valortotal,@datavencto,@banco,@descricao,@processamento,@nossonumero,@dvnossonumero,@codigocedente,@linhadigitavel,@barracompensacao,@nossonumero1,@parcela,@codigobarra,@codigob1,@verific1,@codigob2,@verific2,@codigob3,@verific3,@codigob4,@verific4)"
                cmd.Parameters.Add("@numerodoc", MySqlDbType.Int32).Value = wnossonumero
                cmd.Parameters.Add("@datageracao", MySqlDbType.DateTime).Value = Now
                cmd.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                cmd.Parameters.Add("@valortotal", MySqlDbType.Decimal).Value = wvalor_total
                cmd.Parameters.Add("@datavencto", MySqlDbType.DateTime).Value = WVencimento
                cmd.Parameters.Add("@banco", MySqlDbType.Int32).Value = wbanco
                ' The slip description uses shorter names than the grid labels, e.g. 'referente à
                ' Serv. Tomados referência 3\2024'.
                If wtipo = "1" Then wdescricao = "Notas Emitidas"
                If wtipo = "2" Then wdescricao = "Serv. Tomados"
                If wtipo = "3" Then wdescricao = "Serv. Prestados"
                If wtipo = "4" Then wdescricao = "Serv. Declarados"
                If wtipo = "4" Then
                    cmd.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & wdescricao & " referência " & wreferencia
                Else
                    cmd.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & wdescricao & " referência " & wreferencia
                End If
                ' The processing key joins system 8, register, year, month and parcel, e.g.
                ' '8.512.2024.3.2'.
                cmd.Parameters.Add("@processamento", MySqlDbType.VarChar, 25).Value = "8." & wseqsist & "." & Year(WVencimento) & "." & Month(WVencimento) & "." & parcela
                cmd.Parameters.Add("@nossonumero", MySqlDbType.Int32).Value = wnossonumero
                cmd.Parameters.Add("@dvnossonumero", MySqlDbType.Int32).Value = 0
                cmd.Parameters.Add("@codigocedente", MySqlDbType.VarChar, 255).Value = wNossoNumero_Agencia_codcedente
                cmd.Parameters.Add("@linhadigitavel", MySqlDbType.VarChar, 255).Value = wlinha_digitavel
                cmd.Parameters.Add("@barracompensacao", MySqlDbType.VarChar, 255).Value = wcodigobarra
                cmd.Parameters.Add("@nossonumero1", MySqlDbType.VarChar, 255).Value = wcodigo_cedente
                cmd.Parameters.Add("@parcela", MySqlDbType.Int32).Value = parcela
                cmd.Parameters.Add("@codigobarra", MySqlDbType.VarChar, 255).Value = wcodigobarra
                ' Splits the digitable line into four 11-character blocks starting at positions 1,
                ' 19, 37 and 55, with check characters at 13, 31, 49 and 67, so the line must keep
                ' the layout these offsets expect. Mid returns an empty string past the end, so an
                ' empty line stores empty blocks.
                cmd.Parameters.Add("@codigob1", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 1, 11)
                cmd.Parameters.Add("@verific1", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 13, 1)
                cmd.Parameters.Add("@codigob2", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 19, 11)
                cmd.Parameters.Add("@verific2", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 31, 1)
                cmd.Parameters.Add("@codigob3", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 37, 11)
                cmd.Parameters.Add("@verific3", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 49, 1)
                cmd.Parameters.Add("@codigob4", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 55, 11)
                cmd.Parameters.Add("@verific4", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 67, 1)
                cmd.Connection = conn_internet
                ' Opened without a state check, so the connection must be closed at this point;
                ' the update block above closes it after its command.
                conn_internet.Open()
                cmd.ExecuteNonQuery()
                conn_internet.Close()
                cmd.Dispose()
                ' Logs the slip on the local SQL Server with 'solicitacao web' as the note number
                ' and the request id.
                If GravaBoletos(cpfcnpj, WIdTipoArrecadacao, WVencimento, wvalor_total, wnossonumero, parcela, wtipo, "solicitacao web", wid) <> "" Then Return "Erro Rotina Fechamento"
            Else
                MsgBox("Erro no Cpf/Cnpj: " & cpfcnpj & " problemas no cadastro ou código do contribuinte!")
                Return ""
            End If

            ' Runs only when the taxpayer was found; otherwise the method returns above and the
            ' request stays at situacao 0.
            atualiza_encerramento(wid, 1, "guia liberada", wcodigo_cedente, wvalor_total)
            objGeral.GravarControleImpressao(wnossonumero, wvalor_total, WIdTipoArrecadacao)
            Fechamento = ""
        Catch ex As Exception
            conn_internet.Close()
            Fechamento = "Erro Rotina Fechamento"
        End Try
    End Function
    ''' <summary>
    ''' Sets the web request's situacao, status text, slip number and corrected value by wid;
    ''' situacao 1 removes the request from VerificaSolicitacoes. Exceptions reach the caller, and
    ''' the shared connection must be closed on entry because it is opened unconditionally.
    ''' </summary>
    Public Sub atualiza_encerramento(ByVal wid As Double, situacao As Integer, status As String, ByVal nr_guia As String, ByVal valor_corrigido As Decimal)
        Dim cmd As MySqlCommand
        cmd = New MySqlCommand("", conn_internet)
        cmd.CommandText = "update tb_encerramento set situacao=@situacao,status=@status,n_guia=@nr_guia,valor_corrigido=@valor_corrigido where wid=@wid"
        cmd.Parameters.Add("@wid", MySqlDbType.Int32).Value = wid
        cmd.Parameters.Add("@situacao", MySqlDbType.Int32).Value = situacao
        cmd.Parameters.Add("@status", MySqlDbType.VarChar).Value = status
        cmd.Parameters.Add("@nr_guia", MySqlDbType.VarChar).Value = nr_guia
        cmd.Parameters.Add("@valor_corrigido", MySqlDbType.Decimal).Value = valor_corrigido
        cmd.Connection = conn_internet
        conn_internet.Open()
        cmd.ExecuteNonQuery()
        conn_internet.Close()
    End Sub
    ''' <summary>
    ''' Appends a reply to a request's history, stamped with the current time. When chreplica is
    ''' False it also closes the request as 'recusada\cancelada' with situacao 1, which removes it
    ''' from the pending list. Returns '' or 'Erro', closing the connection on failure.
    ''' </summary>
    Public Function atualiza_replica(ByVal wid As Double, tipo As String, descricao As String, chreplica As Boolean)
        Try
            Dim cmd As MySqlCommand
            cmd = New MySqlCommand("", conn_internet)
            cmd.CommandText = "insert into tb_encerramento_replicas (id_encerramento,data,tipo,descricao) values (@id_encerramento,@data,@tipo,@descricao)"
            cmd.Parameters.Add("@id_encerramento", MySqlDbType.Int32).Value = wid
            cmd.Parameters.Add("@data", MySqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@tipo", MySqlDbType.VarChar).Value = tipo
            cmd.Parameters.Add("@descricao", MySqlDbType.VarChar).Value = descricao
            cmd.Connection = conn_internet
            conn_internet.Open()
            cmd.ExecuteNonQuery()
            conn_internet.Close()
            cmd.Dispose()
            If chreplica = False Then
                cmd.CommandText = "update tb_encerramento set situacao=@situacao,status=@status where wid=@wid"
                cmd.Parameters.Add("@wid", MySqlDbType.Int32).Value = wid
                cmd.Parameters.Add("@situacao", MySqlDbType.Int32).Value = 1
                cmd.Parameters.Add("@status", MySqlDbType.VarChar).Value = "recusada\cancelada"
                cmd.Connection = conn_internet
                conn_internet.Open()
                cmd.ExecuteNonQuery()
                conn_internet.Close()
            End If

            atualiza_replica = ""
        Catch ex As Exception
            conn_internet.Close()
            atualiza_replica = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Writes the local record of an issued slip with the current user WkCodUsuario. It opens conn
    ''' only if closed and closes it afterwards, and returns '' or 'Erro' without reporting the
    ''' error.
    ''' </summary>
    Public Function GravaBoletos(ByVal cpfcnpj As String, ByVal id_tipo_arrecadacao As Integer, ByVal vencimento_guia As Date, ByVal valor As Decimal, ByVal nossonumero As Integer, ByVal parcela As Integer, ByVal tipo As String, ByVal nrnota As String, ByVal wid_solicitacao As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_notaeletronica_boletos(data_geracao,id_usuario,cpfcnpj,id_tipo_arrecadacao,vencimento_guia,valor,nossonumero,parcela,tipo,nrnota,wid_solicitacao) values (@data_geracao,@id_usuario,@cpfcnpj,@id_tipo_arrecadacao,@vencimento_guia,@valor,@nossonumero,@parcela,@tipo,@nrnota,@wid_solicitacao)"
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
            cmd.Parameters.Add("@vencimento_guia", SqlDbType.Date).Value = vencimento_guia
            cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd.Parameters.Add("@nrnota", SqlDbType.VarChar, 11).Value = nrnota
            cmd.Parameters.Add("@wid_solicitacao", SqlDbType.BigInt).Value = wid_solicitacao
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
            GravaBoletos = ""
        Catch ex As Exception
            GravaBoletos = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the next parcel number: the highest parcela for system 8, this register, year and
    ''' month with division and subdivision 0, plus 1. For example, existing parcels 1 and 2 give 3.
    ''' Any failure returns 1.
    ''' </summary>
    Public Function BuscaParcela(ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer)
        Try
            Dim cmdP As New SqlClient.SqlCommand("", conn)
            Dim vparcela As Integer = 0
            cmdP.CommandText = "Select max(parcela) from tb_cadastro_financeiro WHERE sistema = 8 and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and cddivida = 0 and cdsubdivida = 0"
            cmdP.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vparcela = cmdP.ExecuteScalar + 1
            conn.Close()
            BuscaParcela = vparcela
        Catch ex As Exception
            conn.Close()
            BuscaParcela = 1
        End Try
    End Function
    ''' <summary>
    ''' Returns the contribuinte code for cpfcnpj from tb_cadastro_fiscal. No matching row gives
    ''' Nothing, which converts to 0, and any exception also gives 0; Fechamento treats 0 as not
    ''' registered.
    ''' </summary>
    Public Function BuscaContribuinte(ByVal cpfcnpj As String)
        Try
            Dim cmdP As New SqlClient.SqlCommand("", conn)
            Dim vparcela As Integer = 0
            cmdP.CommandText = "Select contribuinte from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
            cmdP.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmdP.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vparcela = cmdP.ExecuteScalar()
            conn.Close()
            BuscaContribuinte = vparcela
        Catch ex As Exception
            BuscaContribuinte = 0
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as BuscaContribuinte but for the cadastro code, which Fechamento passes on as
    ''' the register number in the financial entries and parcel search.
    ''' </summary>
    Public Function BuscaCadastro(ByVal cpfcnpj As String)
        Try
            Dim cmdP As New SqlClient.SqlCommand("", conn)
            Dim vparcela As Integer = 0
            cmdP.CommandText = "Select cadastro from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
            cmdP.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmdP.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vparcela = cmdP.ExecuteScalar()
            conn.Close()
            BuscaCadastro = vparcela
        Catch ex As Exception
            BuscaCadastro = 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the expediente fee for the current exercise WkExercicio from tb_tributos, system 8,
    ''' tributo 99; gives 0 when no row exists or on error.
    ''' </summary>
    Public Function BuscaValorExpediente()
        Try
            Dim cmdP As New SqlClient.SqlCommand("", conn)
            Dim vparcela As Decimal = 0.00
            cmdP.CommandText = "Select valor from tb_tributos WHERE exercicio = " & WkExercicio & " and sistema = 8 and tributo = 99"
            cmdP.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vparcela = cmdP.ExecuteScalar()
            conn.Close()

            BuscaValorExpediente = vparcela
        Catch ex As Exception
            BuscaValorExpediente = 0
        End Try
    End Function
    ''' <summary>
    ''' Counts the documents linked to request id whose status is no longer 0, using the tipo label
    ''' to pick the table. For escrituracao and declarations, the item join makes it count one per
    ''' item. Returns the count, 0 when all are still open, or 'Erro' on failure, including an
    ''' unknown label that leaves the query empty.
    ''' </summary>
    Public Function VerificaStatusWEB(ByVal id As Double, ByVal tipo As String)
        Dim cmd As MySqlCommand
        Dim da As MySqlDataAdapter
        Dim ds As New DataSet
        Dim wsql As String = ""
        Dim retorno As Integer = 0
        Try
            If tipo = "Notas Emitidas" Then
                wsql = "SELECT count(*) "
                wsql += "FROM tb_encerramento_det INNER JOIN notas_emitidas ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id and notas_emitidas.statusnf <> 0"
            End If
            If tipo = "Tomador Serviços" Or tipo = "Prestados no Município" Then
                wsql = "SELECT count(*) "
                wsql += " from tb_encerramento_det INNER JOIN escrituracao ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE INNER JOIN escrituracao_itens ON escrituracao.NUMEROCONTROLE = escrituracao_itens.NUMEROCONTROLE  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf <> 0"
            End If
            If tipo = "Declarados - Bancos, Cartórios" Then
                wsql = "SELECT count(*) "
                wsql += "FROM tb_encerramento_det INNER JOIN declaracao_servicos ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE INNER JOIN itens_declaracao ON declaracao_servicos.NUMEROCONTROLE = itens_declaracao.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id and declaracao_servicos.statusnf <> 0"
            End If
            cmd = New MySqlCommand(wsql, conn_internet)
            ' Opens only when closed and closes afterwards, so the caller finds the shared
            ' connection closed on both paths.
            If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
            cmd.Parameters.Add("id", MySqlDbType.Double).Value = id
            da = New MySqlDataAdapter(cmd)
            retorno = da.SelectCommand.ExecuteScalar()
            conn_internet.Close()
            VerificaStatusWEB = retorno
        Catch ex As Exception
            conn_internet.Close()
            VerificaStatusWEB = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Copies the request's linked documents into the local billed-notes table with one GravaNotas
    ''' insert per joined row, tagged with the type code, the taxpayer and the slip's nosso número.
    ''' Fechamento calls it with the numeric code 1 to 4, not the grid label.
    ''' </summary>
    Public Function GravaNotasFaturadas(ByVal wid As Double, ByVal Tipo As String, ByVal cpfcnpj As String, ByVal nosso_numero As Double)
        'incluir nota faturada e os itens
        Dim ds = New DataSet
        Dim wsql As String = ""
        Try
            If Tipo = "1" Then
                wsql = "SELECT tb_encerramento_det.id_encerramento,notas_emitidas.CODIGONF,notas_emitidas.DATAEMISSAO,notas_emitidas.DATACANCELAMENTO,notas_emitidas.STATUSNF,notas_emitidas.CPFCNPJDEST,notas_emitidas.RAZAOSOCIAL,notas_emitidas.INSCRMUNICIPAL,notas_emitidas.INSCREST,notas_emitidas.EMAIL,notas_emitidas.ENDERECO,notas_emitidas.NUMERO,notas_emitidas.COMPLEMENTO,notas_emitidas.BAIRRO,notas_emitidas.CIDADE,notas_emitidas.ESTADO,notas_emitidas.CEP,notas_emitidas.TELEFONE,notas_emitidas.DESCONTOINCONDICIONAL,notas_emitidas.OUTROSDESCONTOS,notas_emitidas.PISBASE,notas_emitidas.PISALIQUOTA,notas_emitidas.COFINSBASE,notas_emitidas.COFINSALIQUOTA,notas_emitidas.CSLLBASE,notas_emitidas.CSLLALIQUOTA,notas_emitidas.INSSBASE,notas_emitidas.INSSALIQUOTA,notas_emitidas.IRRFBASE,notas_emitidas.IRRFALIQUOTA,notas_emitidas.VALORLIQUIDOAPAGAR,notas_emitidas.VALORDOCUMENTO,notas_emitidas.VALORISSQN,notas_emitidas.VALORRETIDO,notas_emitidas.VALORRECOLHER "
                wsql += "FROM tb_encerramento_det INNER JOIN notas_emitidas ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If Tipo = "2" Or Tipo = "3" Then
                wsql = "SELECT tb_encerramento_det.id_encerramento, escrituracao.CPFCNPJPREST, escrituracao.NOMEPREST,escrituracao.ENDPREST,escrituracao.NUMEROPREST,escrituracao.CIDADEPREST,escrituracao.ESTADOPREST,escrituracao.BAIRROPREST,escrituracao.CEPPREST,escrituracao.TELEFONEPREST,escrituracao.CODIGONF,escrituracao.SERIENF,escrituracao.DATAEMISSAO,escrituracao.DATACANCELAMENTO,escrituracao.STATUSNF,escrituracao.DATAESCRITURACAO,escrituracao_itens.DESCRICAOSERVICO,escrituracao_itens.VALOR,escrituracao_itens.ALIQUOTA,escrituracao_itens.VALORISS,escrituracao_itens.RETIDO "
                wsql += " from tb_encerramento_det INNER JOIN escrituracao ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE INNER JOIN escrituracao_itens ON escrituracao.NUMEROCONTROLE = escrituracao_itens.NUMEROCONTROLE  WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If Tipo = "4" Then
                wsql = "SELECT tb_encerramento_det.id_encerramento,declaracao_servicos.MES_COMPETENCIA,declaracao_servicos.ANO_COMPETENCIA,declaracao_servicos.DATACANCELAMENTO,declaracao_servicos.STATUSNF,declaracao_servicos.VALORTOTALBASE,declaracao_servicos.VALORRECOLHER,itens_declaracao.ATIVIDADE,itens_declaracao.DESCRICAOSERVICO,itens_declaracao.ALIQUOTA,itens_declaracao.VALORSERVICO,itens_declaracao.ISSSERVICO "
                wsql += "FROM tb_encerramento_det INNER JOIN declaracao_servicos ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE INNER JOIN itens_declaracao ON declaracao_servicos.NUMEROCONTROLE = itens_declaracao.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            Dim da As New MySqlDataAdapter(wsql, conn_internet)
            da.SelectCommand.Parameters.Add("@id", MySqlDbType.Double).Value = wid
            da.Fill(ds)
            For Each wrow As DataRow In ds.Tables(0).Rows
                ' Declarations have no note number, so 0 is stored for them. For all types the
                ' request id (id_encerramento) goes into the numero_controle argument, and both
                ' dates are the current time.
                If Tipo <> "4" Then
                    If GravaNotas(Tipo, Now, Now, cpfcnpj, CDbl(wrow("codigonf").ToString), CDbl(wrow("id_encerramento").ToString), nosso_numero) <> "" Then Return "Erro"
                Else
                    If GravaNotas(Tipo, Now, Now, cpfcnpj, 0, CDbl(wrow("id_encerramento").ToString), nosso_numero) <> "" Then Return "Erro"
                End If

            Next
            GravaNotasFaturadas = ""
        Catch ex As Exception
            GravaNotasFaturadas = "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Inserts one billed-note row on the local SQL Server, opening conn only if closed and closing
    ''' it after. Returns '' or 'Erro' without reporting the error.
    ''' </summary>
    Public Function GravaNotas(ByVal tipo As String, ByVal data_inicial As Date, ByVal data_final As Date, ByVal cpfcnpj As String, ByVal nota As Double, ByVal numero_controle As Double, ByVal nossonumero As Double)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim retorno As Integer = 0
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
            GravaNotas = ""
        Catch ex As Exception
            GravaNotas = "Erro"
        End Try
    End Function
End Class
