' Lists the pending ISS closing requests from the web MySQL database (tb_encerramento rows with
' situacao 0) in the form's GridItens, shows their detail and reply history, and turns each
' checked request into a payment slip. Local settings, taxpayers and finance go through the shared
' SQL Server connection conn, and the web tables go through the MySQL connection conn_internet;
' most methods open and close these around each command. Closing runs VerificaStatuSelecao, then
' VerificaStatusWEB and Fechamento for each row. Fechamento writes local finance rows,
' GravaNotasFaturadas and GravaBoletos records and the web boletos row, and finally calls
' atualiza_encerramento, which drops the request from the pending list.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
''' <summary>
''' The class keeps no state besides objGeral. Every method works on the default form instance
''' FrmNotaEletronica_SoliFechamento or on a grid passed in, so all of them must run on the UI
''' thread that owns those controls.
''' </summary>
Public Class dbNotaEletronica_SoliFechamento
    ''' <summary>
    ''' Shared calculator that VerificaSolicitacoes uses for correction, fine and interest.
    ''' Fechamento declares a local objGeral that hides this field inside that method.
    ''' </summary>
    Protected objGeral As dbGeral

    Public Sub New()
        objGeral = New dbGeral
    End Sub

    ''' <summary>
    ''' Sets the 'seleciona' checkbox of every grid row to opcao. VerificaStatuSelecao later
    ''' processes only the rows whose cell is True, so this decides which requests get closed.
    ''' </summary>
    Sub MarcarTodos(ByVal opcao As Boolean)
        For Each row As DataGridViewRow In FrmNotaEletronica_SoliFechamento.GridItens.Rows
            If opcao = True Then
                row.Cells("seleciona").Value = True
            Else
                row.Cells("seleciona").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills CmbArrecadacao with each collection type, labelled as bank code, bank description and
    ''' type, and ordered by bank description. The value kept is tb_tipo_arrecadacao.id, the same
    ''' key Fechamento uses to load the bank settings. Any error is swallowed, and the combo keeps
    ''' its previous contents.
    ''' </summary>
    Public Sub AlimentaTipoArrecadacao()
        Try
            Dim cmd As New SqlDataAdapter("select tb_tipo_arrecadacao.id,tb_cadbanc.banco + ' - ' + tb_cadbanc.descricao + ' - ' + tb_tipo_arrecadacao.tipo as nomeadd from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco = tb_cadbanc.id order by tb_cadbanc.descricao", conn)
            Dim ds As New DataSet
            cmd.Fill(ds)
            ' Binding to the DefaultView, with DisplayMember and ValueMember set after it, makes
            ' the combo show the composed label 'nomeadd' while SelectedValue returns the id.
            FrmNotaEletronica_SoliFechamento.CmbArrecadacao.DataSource = ds.Tables(0).DefaultView
            FrmNotaEletronica_SoliFechamento.CmbArrecadacao.DisplayMember = "nomeadd"
            FrmNotaEletronica_SoliFechamento.CmbArrecadacao.ValueMember = "id"
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the 'notaeletronica' row of tb_configuracao_web and passes its host, user, password
    ''' (run through Crypt), database and port to ConectaInternet, then returns whatever message
    ''' that call gives back. It returns a Portuguese warning when the row is missing or a required
    ''' field is empty, and 'Erro' on any exception. Unlike Detalhamento, it does not require the
    ''' versao column, and the port may be empty.
    ''' </summary>
    Function AbrirConexao()
        Dim hostname As String = ""
        Dim username As String = ""
        Dim pass As String = ""
        Dim bd As String = ""
        Dim msg As String = ""
        Dim porta As String = ""
        Try
            Dim ds As New DataSet
            Dim cmd As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            ' The row name is fixed, so only one configuration entry drives all web access in this
            ' class.
            cmd.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            cmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only the first matching row is used; any further rows with the same name are
                ' ignored.
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                hostname = dr("host_name").ToString
                bd = dr("data_base").ToString
                porta = dr("porta").ToString
                username = dr("usuario").ToString
                pass = Crypt(dr("senha"))
                ' Host, database, user and the result of Crypt must all be non-empty; the port is
                ' not checked.
                If hostname = "" Or bd = "" Or username = "" Or pass = "" Then
                    msg = "Parâmetros de configuração inválido!"
                Else
                    ' Processes pending window messages so the form repaints before the connection
                    ' attempt starts.
                    Application.DoEvents()
                    msg = ConectaInternet(hostname, username, pass, bd, porta)
                End If
            Else
                msg = "Configurar conexão com o banco de dados web"
            End If
            Return msg
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds GridItens from the web requests still at situacao 0, oldest first, and computes for
    ''' each one the amount owed at wvencimento. The three flags switch correction, fine and
    ''' interest on or off. Any of them is added on top of the ISS only when the request's regular
    ''' due date falls before wvencimento. The method opens conn_internet itself, so the connection
    ''' must be closed on entry. Any error is shown in a message box and the connection is closed.
    ''' </summary>
    Sub VerificaSolicitacoes(ByVal wvencimento As Date, ByVal chcorrecao As Boolean, ByVal chmulta As Boolean, ByVal chjuros As Boolean)
        Dim ano_ref As Integer = 0
        Dim mes_ref As Integer = 0
        Dim datoo As Date
        Dim wtipo_desc As String = ""
        Dim wvalor_iss As Decimal = 0
        Dim wcorrecao As Decimal = 0
        Dim wmulta As Decimal = 0
        Dim wjuros As Decimal = 0
        Dim dif_dias As Integer = 0
        Dim WDataVctoAux As String = ""
        Dim chk As DataGridViewCheckBoxCell
        Dim com_tipo As DataGridViewCell
        Dim com_data As DataGridViewCell
        Dim comm_exe As DataGridViewCell
        Dim com_ref As DataGridViewCell
        Dim comm_vlr As DataGridViewCell
        Dim comm_vcto As DataGridViewCell
        Dim comm_cpfcnpj As DataGridViewCell
        Dim comm_razaosocial As DataGridViewCell
        Dim comm_status As DataGridViewCell
        Dim ds As DataSet
        Dim strSQL As String
        Dim cmd1 As MySqlDataAdapter
        Try
            ds = New DataSet
            strSQL = ""
            ' The connection is opened explicitly, so Fill leaves it open, and it stays open
            ' through the loop until the Close after it.
            conn_internet.Open()
            strSQL = "SELECT tb_encerramento.wid,tb_encerramento.tipo,tb_encerramento.data_solicitacao,tb_encerramento.ano_ref,tb_encerramento.mes_ref,tb_encerramento.valor_total_iss,tb_encerramento.vencimento,tb_encerramento.cpfcnpj,cadfiscal.razaosocial,tb_encerramento.status FROM tb_encerramento Inner Join cadfiscal ON tb_encerramento.cpfcnpj = cadfiscal.cpfcnpj where tb_encerramento.situacao=@situacao order by tb_encerramento.data_solicitacao"
            cmd1 = New MySqlDataAdapter(strSQL, conn_internet)
            ' situacao 0 selects the requests not yet released or refused. atualiza_encerramento
            ' and atualiza_replica set situacao to 1, which removes a request from this list.
            cmd1.SelectCommand.Parameters.Add("@situacao", MySqlDbType.Int32).Value = 0
            cmd1.Fill(ds)
            ' Clearing the grid first discards any manual unchecking. Every reloaded row starts
            ' checked, because its checkbox cell is created with True.
            FrmNotaEletronica_SoliFechamento.GridItens.Rows.Clear()
            For Each row As DataRow In ds.Tables(0).Rows
                ' Cells are added by position, so their order must match the column order of
                ' GridItens: checkbox, wid, request date, type text, month\year, ISS, due date,
                ' updated amount, CPF/CNPJ, name, status. VerificaStatuSelecao reads them back by
                ' column name.
                Dim item As New DataGridViewRow
                chk = New DataGridViewCheckBoxCell
                chk.Value = True
                item.Cells.Add(chk)
                com_tipo = New DataGridViewTextBoxCell
                com_tipo.Value = row("wid").ToString
                item.Cells.Add(com_tipo)
                com_data = New DataGridViewTextBoxCell
                com_data.Value = row("data_solicitacao").ToString
                item.Cells.Add(com_data)
                ' Maps the numeric tipo to the description shown in the grid. DetalhamentoDet,
                ' VerificaStatusWEB and Fechamento compare against these exact strings, so all of
                ' them must change together. wtipo_desc is not reset per row, so a code outside 1
                ' to 4 repeats the previous row's text.
                If row("tipo").ToString = "1" Then wtipo_desc = "Notas Emitidas"
                If row("tipo").ToString = "2" Then wtipo_desc = "Tomador Serviços"
                If row("tipo").ToString = "3" Then wtipo_desc = "Prestados no Município"
                If row("tipo").ToString = "4" Then wtipo_desc = "Declarados - Bancos, Cartórios"
                comm_exe = New DataGridViewTextBoxCell
                comm_exe.Value = wtipo_desc
                item.Cells.Add(comm_exe)
                com_ref = New DataGridViewTextBoxCell
                com_ref.Value = row("mes_ref").ToString & "\" & row("ano_ref").ToString
                item.Cells.Add(com_ref)
                comm_vlr = New DataGridViewTextBoxCell
                comm_vlr.Value = row("valor_total_iss").ToString
                item.Cells.Add(comm_vlr)
                comm_vcto = New DataGridViewTextBoxCell
                comm_vcto.Value = row("vencimento").ToString
                item.Cells.Add(comm_vcto)
                ' The regular due date is the same day in the month after the reference month.
                ' Month 12 rolls over to month 1 of ano_ref + 1, and any other month just adds
                ' one. These String to Integer assignments rely on the columns holding whole
                ' numbers.
                ano_ref = row("ano_ref").ToString
                mes_ref = row("mes_ref").ToString
                If mes_ref = 12 Then
                    mes_ref = 1
                    ano_ref = ano_ref + 1
                Else
                    mes_ref = mes_ref + 1
                End If

                ' The day comes from wvencimento, and the string is built as day/month/year, so
                ' IsDate and the Date conversion below depend on the current culture reading that
                ' order. If the day does not exist in the target month, the loop lowers it by one
                ' until IsDate accepts it. For example, day 31 with month 2 tries 30, then 29,
                ' then 28 in a non-leap year. Only days 29 to 31 can fail, so Substring(0, 2)
                ' always sees two digits.
                WDataVctoAux = wvencimento.Date.Day & "/" & mes_ref & "/" & ano_ref
100:            Do While Not IsDate(WDataVctoAux)
                    WDataVctoAux = (WDataVctoAux.Substring(0, 2) - 1) & "/" & mes_ref & "/" & ano_ref
                Loop
                ' datoo is the request's regular due date. The amount is recomputed only when the
                ' chosen date wvencimento is later.
                datoo = WDataVctoAux
                ' Resets the running amount to the plain ISS for each row; wcorrecao, wmulta and
                ' wjuros carry over from earlier rows but are reassigned below before use.
                wvalor_iss = row("valor_total_iss").ToString
                ' Penalties stack in a fixed order: correction, then fine, then interest. For
                ' example, ISS 100.00 with a correction of 2.00 gives 102.00, and a fine of 5.00
                ' then gives 107.00. Interest is computed on 102.00 when WkAcumulaMulta starts
                ' with '1', otherwise on 107.00.
                If datoo < wvencimento Then
                    If chcorrecao Then
                        wcorrecao = objGeral.CalculaCorrecao(datoo, wvencimento, wvalor_iss)
                        wvalor_iss = wvalor_iss + wcorrecao
                    Else
                        wvalor_iss = wvalor_iss
                    End If
                    ' dif_dias counts the whole days between the two dates. When the regular due
                    ' date is a Sunday (Weekday 1) or a Saturday (7) and the chosen date is at
                    ' most 2 days later, the delay is zeroed. For example, a Saturday due date
                    ' paid the following Monday passes 0 to CalculaMulta and CalculaJuros.
                    dif_dias = DateDiff(DateInterval.Day, datoo, wvencimento)
                    If dif_dias <= 2 Then
                        Dim rs As Integer = Weekday(datoo)
                        If rs = 1 Or rs = 7 Then
                            dif_dias = 0
                        End If
                    End If
                    If chmulta = True Then
                        ' CalculaMulta receives both the running value, which already includes any
                        ' correction, and the original ISS from the row.
                        wmulta = objGeral.CalculaMulta(datoo, wvencimento, wvalor_iss, dif_dias, "", 0, row("valor_total_iss").ToString)
                    Else
                        wmulta = 0
                    End If
                    wvalor_iss = wvalor_iss + wmulta
                    If chjuros = True Then
                        ' Only the first character of WkAcumulaMulta matters. '1' takes the fine
                        ' back out of the interest base, and anything else includes it.
                        If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                            wjuros = objGeral.CalculaJuros(datoo, wvencimento, wvalor_iss - wmulta, dif_dias, "", 0)
                        Else
                            wjuros = objGeral.CalculaJuros(datoo, wvencimento, wvalor_iss, dif_dias, "", 0)
                        End If
                    Else
                        wjuros = 0
                    End If
                    ' When datoo is not before wvencimento, none of this block runs and the cell
                    ' below shows the plain ISS.
                    wvalor_iss = wvalor_iss + wjuros
                End If
                comm_status = New DataGridViewTextBoxCell
                ' The updated total goes into the eighth cell. comm_status is reused here and
                ' assigned again below for the status text.
                comm_status.Value = wvalor_iss
                item.Cells.Add(comm_status)
                comm_cpfcnpj = New DataGridViewTextBoxCell
                comm_cpfcnpj.Value = row("cpfcnpj").ToString
                item.Cells.Add(comm_cpfcnpj)
                comm_razaosocial = New DataGridViewTextBoxCell
                comm_razaosocial.Value = row("razaosocial").ToString
                item.Cells.Add(comm_razaosocial)
                comm_status = New DataGridViewTextBoxCell
                comm_status.Value = row("status").ToString
                item.Cells.Add(comm_status)
                FrmNotaEletronica_SoliFechamento.GridItens.Rows.Add(item)
                ' Keeps the form painting while many rows load.
                My.Application.DoEvents()
            Next
            conn_internet.Close()
        Catch ex As Exception
            ' On failure the grid keeps the rows added before the error, and the remaining
            ' requests are not listed.
            MsgBox(ex.Message)
            conn_internet.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the same web settings as AbrirConexao but also requires versao, then calls
    ''' ConectaInternet. Only when that call returns an empty string does it fill grid through
    ''' DetalhamentoDet. It returns '' on success, the warning or connection message on a setup
    ''' problem, or 'Erro' on an exception.
    ''' </summary>
    Function Detalhamento(ByVal grid As DataGridView, ByVal id As Double, ByVal tipo As String)
        Dim hostname As String = ""
        Dim username As String = ""
        Dim pass As String = ""
        Dim bd As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim respostaParam As String = ""
        Try
            Dim ds As New DataSet
            Dim cmd As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            cmd.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            cmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                hostname = dr("host_name").ToString
                bd = dr("data_base").ToString
                username = dr("usuario").ToString
                porta = dr("porta").ToString
                pass = Crypt(dr("senha"))
                versao = dr("versao").ToString
                ' versao is read only to check that it is present; it is not passed on.
                If hostname = "" Or bd = "" Or username = "" Or pass = "" Or versao = "" Then
                    respostaParam = "Parâmetros de configuração inválido!"
                Else
                    respostaParam = ConectaInternet(hostname, username, pass, bd, porta)
                    If respostaParam = "" Then
                        ' The final result is DetalhamentoDet's own result, '' or 'Erro'.
                        respostaParam = DetalhamentoDet(grid, id, tipo)
                    End If
                End If
            Else
                respostaParam = "Configurar conexão com o banco de dados web"
            End If
            Return respostaParam
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Same setup sequence as Detalhamento, but it fills grid with the request's reply history
    ''' through DetalhamentoDetReplica.
    ''' </summary>
    Function DetalhamentoReplica(ByVal grid As DataGridView, ByVal id As Double)
        Dim hostname As String = ""
        Dim username As String = ""
        Dim pass As String = ""
        Dim bd As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim respostaParam As String = ""
        Try
            Dim ds As New DataSet
            Dim cmd As New SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            cmd.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            cmd.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                hostname = dr("host_name").ToString
                bd = dr("data_base").ToString
                username = dr("usuario").ToString
                pass = Crypt(dr("senha"))
                porta = dr("porta").ToString
                versao = dr("versao").ToString
                If hostname = "" Or bd = "" Or username = "" Or pass = "" Or versao = "" Then
                    respostaParam = "Parâmetros de configuração inválido!"
                Else
                    respostaParam = ConectaInternet(hostname, username, pass, bd, porta)
                    If respostaParam = "" Then
                        respostaParam = DetalhamentoDetReplica(grid, id)
                    End If
                End If
            Else
                respostaParam = "Configurar conexão com o banco de dados web"
            End If
            Return respostaParam
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Chooses the detail query from the type description shown in GridItens and binds its result
    ''' to grid. 'Tomador Serviços' and 'Prestados no Município' share the escrituracao query joined
    ''' with its items, so those show one row per item. Headers are set by column index, so the
    ''' SELECT column order and the header lists below must be kept in step.
    ''' </summary>
    Function DetalhamentoDet(ByVal grid As DataGridView, ByVal id As Double, ByVal tipo As String)
        Try
            Dim ds As New DataSet
            Dim strSQL As String = ""
            If tipo = "Notas Emitidas" Then
                strSQL = "SELECT tb_encerramento_det.id_encerramento,notas_emitidas.CODIGONF,notas_emitidas.DATAEMISSAO,notas_emitidas.DATACANCELAMENTO,notas_emitidas.STATUSNF,notas_emitidas.CPFCNPJDEST,notas_emitidas.RAZAOSOCIAL,notas_emitidas.INSCRMUNICIPAL,notas_emitidas.INSCREST,notas_emitidas.EMAIL,notas_emitidas.ENDERECO,notas_emitidas.NUMERO,notas_emitidas.COMPLEMENTO,notas_emitidas.BAIRRO,notas_emitidas.CIDADE,notas_emitidas.ESTADO,notas_emitidas.CEP,notas_emitidas.TELEFONE,notas_emitidas.DESCONTOINCONDICIONAL,notas_emitidas.OUTROSDESCONTOS,notas_emitidas.PISBASE,notas_emitidas.PISALIQUOTA,notas_emitidas.COFINSBASE,notas_emitidas.COFINSALIQUOTA,notas_emitidas.CSLLBASE,notas_emitidas.CSLLALIQUOTA,notas_emitidas.INSSBASE,notas_emitidas.INSSALIQUOTA,notas_emitidas.IRRFBASE,notas_emitidas.IRRFALIQUOTA,notas_emitidas.VALORLIQUIDOAPAGAR,notas_emitidas.VALORDOCUMENTO,notas_emitidas.VALORISSQN,notas_emitidas.VALORRETIDO,notas_emitidas.VALORRECOLHER "
                strSQL = strSQL & "FROM tb_encerramento_det INNER JOIN notas_emitidas ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If tipo = "Tomador Serviços" Or tipo = "Prestados no Município" Then
                strSQL = "SELECT tb_encerramento_det.id_encerramento, escrituracao.CPFCNPJPREST, escrituracao.NOMEPREST,escrituracao.ENDPREST,escrituracao.NUMEROPREST,escrituracao.CIDADEPREST,escrituracao.ESTADOPREST,escrituracao.BAIRROPREST,escrituracao.CEPPREST,escrituracao.TELEFONEPREST,escrituracao.CODIGONF,escrituracao.SERIENF,escrituracao.DATAEMISSAO,escrituracao.DATACANCELAMENTO,escrituracao.STATUSNF,escrituracao.DATAESCRITURACAO,escrituracao_itens.DESCRICAOSERVICO,escrituracao_itens.VALOR,escrituracao_itens.ALIQUOTA,escrituracao_itens.VALORISS,escrituracao_itens.RETIDO "
                strSQL = strSQL & " from tb_encerramento_det INNER JOIN escrituracao ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE INNER JOIN escrituracao_itens ON escrituracao.NUMEROCONTROLE = escrituracao_itens.NUMEROCONTROLE  WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If tipo = "Declarados - Bancos, Cartórios" Then
                strSQL = "SELECT tb_encerramento_det.id_encerramento,declaracao_servicos.MES_COMPETENCIA,declaracao_servicos.ANO_COMPETENCIA,declaracao_servicos.DATACANCELAMENTO,declaracao_servicos.STATUSNF,declaracao_servicos.VALORTOTALBASE,declaracao_servicos.VALORRECOLHER,itens_declaracao.ATIVIDADE,itens_declaracao.DESCRICAOSERVICO,itens_declaracao.ALIQUOTA,itens_declaracao.VALORSERVICO,itens_declaracao.ISSSERVICO "
                strSQL = strSQL & "FROM tb_encerramento_det INNER JOIN declaracao_servicos ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE INNER JOIN itens_declaracao ON declaracao_servicos.NUMEROCONTROLE = itens_declaracao.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            ' A tipo that matches none of the texts above leaves strSQL empty. The command then
            ' fails in Fill, the message box reports it, and Tables(0) below raises, so the method
            ' returns 'Erro'.
            Dim cmd As New MySqlCommand(strSQL, conn_internet)
            Try
                conn_internet.Open()
                cmd.Parameters.Add("id", MySqlDbType.Double).Value = id
                Dim da As MySqlDataAdapter
                da = New MySqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch odbEX As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & odbEX.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' Runs whether Fill succeeded or not, so conn_internet is always closed again
                ' before the grid is touched.
                conn_internet.Close()
                cmd.Dispose()
            End Try

            ' DataTable.ToString returns the table's name, so DataMember selects the single table
            ' that Fill created.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            ' This list covers indexes 0 to 34, matching the 35 columns of the notas_emitidas
            ' query. An extra or missing SELECT column shifts every header after it, and an index
            ' beyond the column count throws, which ends in 'Erro'.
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

            ' Indexes 0 to 20 follow the 21 columns of the escrituracao query, with prestador
            ' fields first and item fields from index 16.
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

            ' Uses the same query and layout as 'Tomador Serviços'; only the label of column 1
            ' differs.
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

            ' Indexes 0 to 11 follow the 12 columns of the declaracao_servicos query joined with
            ' itens_declaracao.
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
            ' '' tells Detalhamento that the grid is ready.
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Lists the reply history of one request from tb_encerramento_replicas in insertion order (by
    ''' id) and sizes the columns to their content. The four headers follow the four SELECT columns,
    ''' so the tipo column carries the label for who sent the entry. Error handling matches
    ''' DetalhamentoDet: a failed Fill is shown, and the binding then returns 'Erro'.
    ''' </summary>
    Function DetalhamentoDetReplica(ByVal grid As DataGridView, ByVal id As Double)
        Try
            Dim ds As New DataSet
            Dim strSQL As String = ""
            strSQL = "SELECT id_encerramento,data,tipo,descricao from tb_encerramento_replicas where id_encerramento=@id order by id"
            Dim cmd As New MySqlCommand(strSQL, conn_internet)
            Try
                conn_internet.Open()
                cmd.Parameters.Add("id", MySqlDbType.Double).Value = id
                Dim da As MySqlDataAdapter
                da = New MySqlDataAdapter(cmd)
                ds.EnforceConstraints = False
                da.Fill(ds)
            Catch odbEX As OleDb.OleDbException
                Throw New System.Exception("Erro BD : " & odbEX.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn_internet.Close()
                cmd.Dispose()
            End Try

            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString
            grid.Columns(0).HeaderText = "ID."
            grid.Columns(1).HeaderText = "Data"
            grid.Columns(2).HeaderText = "Enviado por:"
            grid.Columns(3).HeaderText = "Descrição"
            ' AllCells sizes each column to its widest cell, header included, so long descriptions
            ' stay readable.
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Closes every checked request in grid order and returns '' when all went through. For each
    ''' row it first asks VerificaStatusWEB whether any linked document has left status 0, then
    ''' calls Fechamento with the amounts from the grid. A failing status check or Fechamento stops
    ''' the loop, and the requests already closed stay closed.
    ''' </summary>
    Function VerificaStatuSelecao(ByVal WVencimento As Date, ByVal WExpediente As Boolean, ByVal WIdTipoArrecadacao As Integer)
        Dim wid As Double = 0
        Dim wws_tipo As String = ""
        Dim retorno As String = ""
        Dim resultado As String = ""
        Dim wreferencia As String = ""
        Dim valor_iss As Decimal = 0
        Dim valor_corrigido As Decimal = 0
        Dim valor_juros As Decimal = 0
        Try
            For Each row As DataGridViewRow In FrmNotaEletronica_SoliFechamento.GridItens.Rows
                ' Only checked rows are processed. The cells are read by column name, so GridItens
                ' must define columns named seleciona, id, tipo, referencia, corrigido, valor and
                ' cpfcnpj.
                If row.Cells("seleciona").Value = True Then
                    retorno = ""
                    wid = row.Cells("id").Value
                    wws_tipo = row.Cells("tipo").Value
                    wreferencia = row.Cells("referencia").Value
                    ' VerificaStatusWEB returns a count or 'Erro'. A non-numeric answer stops the
                    ' whole loop, and the message with the id becomes the return value.
                    retorno = VerificaStatusWEB(wid, wws_tipo)
                    If Not IsNumeric(retorno) Then
                        retorno = "Ocorreu algum erro na solicitação! id: " & wid
                        Exit For
                    End If
                    ' A non-zero count means some linked document no longer has statusnf 0. That
                    ' request is unchecked and skipped, and the loop moves on to the next row.
                    If retorno <> "0" Then
                        MsgBox("ID: " & wid & " com problemas na solicitação!")
                        row.Cells("seleciona").Value = False
                        resultado = "S"
                    Else
                        valor_corrigido = row.Cells("corrigido").Value
                        valor_iss = row.Cells("valor").Value
                        ' Everything above the plain ISS, that is correction plus fine plus
                        ' interest, is passed as a single valor_juros. For example, valor 100.00
                        ' with corrigido 112.50 gives valor_juros 12.50.
                        valor_juros = CDec(row.Cells("corrigido").Value) - CDec(row.Cells("valor").Value)
                        retorno = Fechamento(WVencimento, WExpediente, WIdTipoArrecadacao, wws_tipo, wid, row.Cells("cpfcnpj").Value, valor_iss, valor_juros, wreferencia)
                        ' Fechamento returns '' on success. The first failure stops the loop, and
                        ' its 'Erro Rotina Fechamento' is returned, so later rows are left
                        ' unprocessed.
                        If retorno <> "" Then
                            MsgBox("Ocorreu algum erro na solicitação!, contate o suporte técnico informando o id: " & wid)
                            Exit For
                        End If
                    End If
                End If
                My.Application.DoEvents()
            Next
            ' A final '0' from the last checked row means success and becomes ''. If the last
            ' checked row was skipped for problems, its count, for instance '2', is what the
            ' caller receives. With no checked rows the result is ''.
            If retorno = "0" Then
                retorno = ""
            End If
            Return retorno
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Issues the payment slip for one request and records it in both databases. The steps run in
    ''' this order: local finance rows, local note records, the web document status, bank settings
    ''' and barcode, the web boletos row, the local boleto record, and finally the request update
    ''' and print control. No transaction spans them, so an error partway returns 'Erro Rotina
    ''' Fechamento' with the earlier writes kept.
    ''' </summary>
    Function Fechamento(ByVal WVencimento As Date, ByVal WExpediente As Boolean, ByVal WIdTipoArrecadacao As Integer, ByVal wtipo As String, ByVal wid As Double, cpfcnpj As String, valor_iss As Decimal, valor_juros As Decimal, ByVal wreferencia As String)
        Dim objGeral As New dbGeral
        Dim WClsBarraSR As New dbBarraBBSemRegistro
        Dim WClsBarraCaixaFederalSR As New dbBarraCaixaFederalSR
        Dim WClsBarraCaixaFederalRG As New dbBarraCaixaFederalRG
        Dim WClsBarraBradesco As New dbBarra033SemRegistro
        Dim WClsBarraItau As New dbBarra237SemRegistro
        Dim II As New dbArrecadacao
        Dim x240033 As New dbBarra033_240
        Dim x240033REG As New dbBarra033_240REG
        Dim wtiponota As String = ""
        Dim vetor_barra As New ArrayList
        Dim wid_contribuinte As Integer = 0
        Dim wid_cadastro As Double = 0
        Dim wnrparcela As Integer = 0
        Dim WMulta As Decimal = 0
        Dim wnr_guia As Integer = 0
        Dim wnr_banco As String = ""
        Dim wtipo_arrecadacao As String = ""
        Dim wcodigo_cedente As String = ""
        Dim wcarteira_cedente As String = ""
        Dim wagencia As String = ""
        Dim wconta As String = ""
        Dim wcedente As String = ""
        Dim wnosso_numero As String = ""
        Dim wlinha_digitavel As String = ""
        Dim wcodigo_barra As String = ""
        Dim wrecebe_aposvencimento As String = ""
        Dim wsegmento As String = ""
        Dim wtotal As Decimal = 0

        Try
            ' Converts the grid description back to the numeric code used by the web tables and
            ' the local records. An unrecognised text passes through unchanged and then matches
            ' none of the queries below.
            If wtipo = "Notas Emitidas" Then wtipo = "1"
            If wtipo = "Tomador Serviços" Then wtipo = "2"
            If wtipo = "Prestados no Município" Then wtipo = "3"
            If wtipo = "Declarados - Bancos, Cartórios" Then wtipo = "4"
            ' The expediente fee is added only when WExpediente is set. For example, ISS 100.00,
            ' valor_juros 12.50 and a fee of 5.00 give wtotal 117.50.
            If WExpediente = True Then
                WMulta = BuscaValorExpediente()
            End If
            wtotal = valor_iss + valor_juros + WMulta

            ' Both ids come from tb_cadastro_fiscal by CPF/CNPJ. Either lookup returns 0 when
            ' nothing is found or when it fails, and then no slip is issued.
            wid_contribuinte = BuscaContribuinte(cpfcnpj)
            wid_cadastro = BuscaCadastro(cpfcnpj)
            If wid_contribuinte <> 0 And wid_cadastro <> 0 Then
                ' The guide number from BuscaNossoNumero serves as the document number, the nosso
                ' numero and the print-control key for everything below.
                wnr_guia = objGeral.BuscaNossoNumero()
                ' The parcel is the next free one for this cadastro in the due date's year and
                ' month under system 8.
                wnrparcela = BuscaParcela(wid_cadastro, Year(WVencimento), Month(WVencimento))
                ' The header row carries the full total, and the sequence rows split it: the ISS
                ' with code 1, valor_juros with 10 and the fee with 99. The last two are written
                ' only when non-zero, so the rows always add up to wtotal.
                objGeral.GravarFinanceiro(wid_contribuinte, 8, wid_cadastro, Year(WVencimento), Month(WVencimento), wnrparcela, 0, 0, wtotal, WVencimento, wnr_guia)
                objGeral.GravarFinanceiroSeq(8, wid_cadastro, Year(WVencimento), Month(WVencimento), wnrparcela, 0, 0, 1, valor_iss, WVencimento)
                If valor_juros <> 0 Then
                    objGeral.GravarFinanceiroSeq(8, wid_cadastro, Year(WVencimento), Month(WVencimento), wnrparcela, 0, 0, 10, valor_juros, WVencimento)
                End If
                If WMulta <> 0 Then
                    objGeral.GravarFinanceiroSeq(8, wid_cadastro, Year(WVencimento), Month(WVencimento), wnrparcela, 0, 0, 99, WMulta, WVencimento)
                End If

                ' Local note records are written before the web status update. If they fail, the
                ' method returns here with the finance rows above already written.
                If GravaNotasFaturadas(wid, wtipo, cpfcnpj, wnr_guia) <> "" Then
                    Return "Erro Rotina Fechamento"
                End If

                ' Moves the request's documents that are still at statusnf 0 to 3.
                ' VerificaStatusWEB counts documents not at 0, so a second attempt on the same
                ' request is rejected. Types 2 and 3 both update escrituracao.
                Dim cmd_update As New MySqlCommand("", conn_internet)
                If wtipo = "1" Then cmd_update.CommandText = "update notas_emitidas  INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE set notas_emitidas.statusnf=3 WHERE tb_encerramento_det.id_encerramento = @id and notas_emitidas.statusnf = 0"
                If wtipo = "2" Then cmd_update.CommandText = "update escrituracao INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE set escrituracao.statusnf=3  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf =0"
                If wtipo = "3" Then cmd_update.CommandText = "update escrituracao INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE set escrituracao.statusnf=3  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf =0"
                If wtipo = "4" Then cmd_update.CommandText = "update declaracao_servicos  INNER JOIN tb_encerramento_det ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE set declaracao_servicos.statusnf=3 WHERE tb_encerramento_det.id_encerramento = @id and declaracao_servicos.statusnf = 0"
                cmd_update.Parameters.Add("@id", MySqlDbType.Double).Value = wid
                cmd_update.Connection = conn_internet
                ' Closed first because opening a connection that is already open throws.
                If conn_internet.State = ConnectionState.Open Then
                    conn_internet.Close()
                End If
                conn_internet.Open()
                cmd_update.ExecuteNonQuery()
                conn_internet.Close()

                Dim ds_tipo As New DataSet
                ' Loads the bank and collection settings of the chosen collection type;
                ' WIdTipoArrecadacao is an Integer, so it is concatenated as digits. If no row
                ' matches, Rows(0) throws and the catch returns the error after the financial and
                ' web writes above have been made.
                Dim cmd_tipo_arrecada As New SqlDataAdapter("Select tb_tipo_arrecadacao.*,tb_cadbanc.banco as banc from tb_tipo_arrecadacao inner join tb_cadbanc on tb_tipo_arrecadacao.banco =  tb_cadbanc.id where tb_tipo_arrecadacao.id = " & WIdTipoArrecadacao & "", conn)
                cmd_tipo_arrecada.Fill(ds_tipo)
                Dim rp As DataRow = ds_tipo.Tables(0).Rows(0)
                wnr_banco = rp("banc").ToString
                wtipo_arrecadacao = rp("tipo").ToString
                wcodigo_cedente = rp("convenio_cedente").ToString
                wcarteira_cedente = rp("carteira").ToString
                wagencia = rp("agencia").ToString
                wconta = rp("conta").ToString
                wrecebe_aposvencimento = rp("recebe_aposvencto").ToString
                wsegmento = rp("segmento").ToString


                ' At most one branch is expected to match the bank code and type text. Each branch
                ' takes the barcode from vetor_barra(0) and the typed line from vetor_barra(1),
                ' and several also use vetor_barra(2) in the nosso numero text. If none matches,
                ' the slip is written with empty barcode fields and an empty nosso numero.
                If wnr_banco = "001" And wtipo_arrecadacao = "Cobrança Sem Registro" Then
                    vetor_barra = WClsBarraSR.GerarBoleto(wnr_guia, wtotal, WVencimento, wcodigo_cedente, wcarteira_cedente)
                    wnosso_numero = wnr_guia
                    ' For example, guide 12345 becomes '0000012345', and the agreement code is
                    ' then placed in front of it.
                    wnosso_numero = wnosso_numero.PadLeft(10, "0")
                    wnosso_numero = wcodigo_cedente & wnosso_numero
                    wcedente = wagencia & " / " & wcodigo_cedente
                    wcodigo_barra = vetor_barra(0).ToString
                    wlinha_digitavel = vetor_barra(1).ToString
                End If

                If wnr_banco = "237" And wtipo_arrecadacao = "Cobrança Sem Registro" Then
                    vetor_barra = WClsBarraItau.GerarBoleto(wnr_guia, wtotal, WVencimento, wcodigo_cedente, wcarteira_cedente, wagencia, "Cobrança Sem Registro", "")
                    wnosso_numero = wnr_guia
                    ' Padded to 11 digits, then shown as the carteira, a slash, the padded number,
                    ' a dash and the digit from vetor_barra(2).
                    wnosso_numero = wnosso_numero.PadLeft(11, "0")
                    wnosso_numero = wcarteira_cedente & " / " & wnosso_numero & "-" & vetor_barra(2).ToString
                    wcedente = wagencia & " / " & wcodigo_cedente
                    wcodigo_barra = vetor_barra(0).ToString
                    wlinha_digitavel = vetor_barra(1).ToString
                End If

                If wnr_banco = "033" And wtipo_arrecadacao = "Cobrança Sem Registro" Then
                    ' The guide number is shown followed by a space and the value from
                    ' vetor_barra(2).
                    vetor_barra = WClsBarraBradesco.GerarBoleto(wnr_guia, wtotal, WVencimento, wagencia, wcodigo_cedente, wcarteira_cedente)
                    wnosso_numero = wnr_guia
                    wnosso_numero = wnosso_numero & " " & vetor_barra(2).ToString
                    wcedente = wagencia & " / " & wcodigo_cedente
                    wcodigo_barra = vetor_barra(0).ToString
                    wlinha_digitavel = vetor_barra(1).ToString
                End If

                ' Both 240-position variants share the formatting below; only the generator called
                ' differs.
                If wnr_banco = "033" And (wtipo_arrecadacao = "Cobrança 240 Posições" Or wtipo_arrecadacao = "Cob. Reg. 240 Posições Santander") Then
                    If wtipo_arrecadacao = "Cobrança 240 Posições" Then vetor_barra = x240033.GERARBOLETO(wagencia, wcodigo_cedente, wnr_guia, wtotal, WVencimento)
                    If wtipo_arrecadacao = "Cob. Reg. 240 Posições Santander" Then vetor_barra = x240033REG.GERARBOLETO(wagencia, wcodigo_cedente, wnr_guia, wtotal, WVencimento)
                    wnosso_numero = wnr_guia
                    wnosso_numero = wnosso_numero & " " & vetor_barra(2).ToString
                    wcedente = wagencia & " / " & wcodigo_cedente
                    wcodigo_barra = vetor_barra(0).ToString
                    wlinha_digitavel = vetor_barra(1).ToString
                End If

                If wnr_banco = "104" And wtipo_arrecadacao = "Cobrança Sem Registro" Then
                    ' Here the nosso numero comes entirely from the generator's third element
                    ' instead of being built from the guide number.
                    vetor_barra = WClsBarraCaixaFederalSR.MontarBarra(wagencia, wcodigo_cedente, wnr_guia, wtotal, WVencimento)
                    wnosso_numero = vetor_barra(2).ToString
                    ' The cedente is shown as the agency, a slash, the first six characters of the
                    ' code, a dash and the seventh, so code 1234567 becomes 123456-7.
                    wcedente = wagencia & "/" & Mid(wcodigo_cedente, 1, 6) & "-" & Mid(wcodigo_cedente, 7, 1)
                    wcodigo_barra = vetor_barra(0).ToString
                    wlinha_digitavel = vetor_barra(1).ToString
                End If
                'carteira RG
                If wnr_banco = "104" And wtipo_arrecadacao = "Cobrança 240 Posições" And wcarteira_cedente = "RG" Then
                    ' Applies only when the carteira is 'RG', and uses the same cedente layout as
                    ' the branch above.
                    vetor_barra = WClsBarraCaixaFederalRG.MontarBarra(wagencia, wcodigo_cedente, wnr_guia, wtotal, WVencimento)
                    wnosso_numero = vetor_barra(2).ToString
                    wcedente = wagencia & "/" & Mid(wcodigo_cedente, 1, 6) & "-" & Mid(wcodigo_cedente, 7, 1)
                    wcodigo_barra = vetor_barra(0).ToString
                    wlinha_digitavel = vetor_barra(1).ToString
                End If
                ' This type ignores the bank code. It builds the barcode from the agreement code,
                ' total, guide number and due date together with the after-due flag and segment
                ' from the settings row, then derives the typed line from that barcode.
                If wtipo_arrecadacao = "Arrecadação" Then
                    wcodigo_barra = II.GERACODIGODEBARRA(wcodigo_cedente, wtotal, wnr_guia, WVencimento, 1, wrecebe_aposvencimento, wsegmento)
                    wlinha_digitavel = II.LinhaDigitavel(wcodigo_barra)
                    wnosso_numero = wnr_guia
                    wnosso_numero = wnosso_numero
                    wcedente = wagencia & " / " & wcodigo_cedente
                End If

                ' When wkCodBarInativo is 'Sim', the slip is still recorded but without a barcode
                ' or typed line, and every codigob and verific piece below becomes empty.
                If wkCodBarInativo = "Sim" Then
                    'não gera código de barra
                    wcodigo_barra = ""
                    wlinha_digitavel = ""
                End If

                Dim cmd_ins As New MySqlCommand("", conn_internet)
                ' This web boletos row is what the taxpayer side reads; numerodoc and nossonumero
                ' both carry the guide number.
                cmd_ins.CommandText = "Insert into boletos(numerodoc,datageracao,cpfcnpj,valortotal,datavencto,banco,descricao,processamento,nossonumero,dvnossonumero,codigocedente,linhadigitavel,barracompensacao,nossonumero1,parcela,codigobarra,codigob1,verific1,codigob2,verific2,codigob3,verific3,codigob4,verific4) " & _
                "values (@numerodoc,@datageracao,@cpfcnpj,@valortotal,@datavencto,@banco,@descricao,@processamento,@nossonumero,@dvnossonumero,@codigocedente,@linhadigitavel,@barracompensacao,@nossonumero1,@parcela,@codigobarra,@codigob1,@verific1,@codigob2,@verific2,@codigob3,@verific3,@codigob4,@verific4)"
                cmd_ins.Parameters.Add("@numerodoc", MySqlDbType.Int32).Value = wnr_guia
                cmd_ins.Parameters.Add("@datageracao", MySqlDbType.DateTime).Value = Now
                cmd_ins.Parameters.Add("@cpfcnpj", MySqlDbType.VarChar, 14).Value = cpfcnpj
                cmd_ins.Parameters.Add("@valortotal", MySqlDbType.Decimal).Value = wtotal
                cmd_ins.Parameters.Add("@datavencto", MySqlDbType.DateTime).Value = WVencimento
                cmd_ins.Parameters.Add("@banco", MySqlDbType.Int32).Value = wnr_banco
                ' wtiponota is the shorter text used in the slip description, and it differs from
                ' the grid description for types 2 to 4.
                If wtipo = "1" Then
                    wtiponota = "Notas Emitidas"
                End If
                If wtipo = "2" Then
                    wtiponota = "Serv. Tomados"
                End If
                If wtipo = "3" Then
                    wtiponota = "Serv. Prestados"
                End If
                If wtipo = "4" Then
                    wtiponota = "Serv. Declarados"
                End If
                If wtipo = "4" Then
                    cmd_ins.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & wtiponota & " referência " & wreferencia
                Else
                    cmd_ins.Parameters.Add("@descricao", MySqlDbType.VarChar, 255).Value = "referente à " & wtiponota & " referência " & wreferencia
                End If
                ' processamento joins 8, the cadastro id, the due year, the due month and the
                ' parcel with dots, the same key parts passed to GravarFinanceiro. For example,
                ' cadastro 77, month 3 and parcel 2 give 8.77, then the year, then 3.2.
                cmd_ins.Parameters.Add("@processamento", MySqlDbType.VarChar, 25).Value = "8." & wid_cadastro & "." & Year(WVencimento) & "." & Month(WVencimento) & "." & wnrparcela
                cmd_ins.Parameters.Add("@nossonumero", MySqlDbType.Int32).Value = wnr_guia
                cmd_ins.Parameters.Add("@dvnossonumero", MySqlDbType.Int32).Value = 0
                cmd_ins.Parameters.Add("@codigocedente", MySqlDbType.VarChar, 255).Value = wcedente
                cmd_ins.Parameters.Add("@linhadigitavel", MySqlDbType.VarChar, 255).Value = wlinha_digitavel
                cmd_ins.Parameters.Add("@barracompensacao", MySqlDbType.VarChar, 255).Value = wcodigo_barra
                cmd_ins.Parameters.Add("@nossonumero1", MySqlDbType.VarChar, 255).Value = wnosso_numero
                cmd_ins.Parameters.Add("@parcela", MySqlDbType.Int32).Value = wnrparcela
                cmd_ins.Parameters.Add("@codigobarra", MySqlDbType.VarChar, 255).Value = wcodigo_barra
                ' Splits the typed line at fixed 1-based offsets into four 11-character blocks,
                ' each followed by one check character. Mid returns an empty or shorter string
                ' when the line is shorter, so a blank line yields blank pieces.
                cmd_ins.Parameters.Add("@codigob1", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 1, 11)
                cmd_ins.Parameters.Add("@verific1", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 13, 1)
                cmd_ins.Parameters.Add("@codigob2", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 19, 11)
                cmd_ins.Parameters.Add("@verific2", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 31, 1)
                cmd_ins.Parameters.Add("@codigob3", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 37, 11)
                cmd_ins.Parameters.Add("@verific3", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 49, 1)
                cmd_ins.Parameters.Add("@codigob4", MySqlDbType.VarChar, 11).Value = Mid(wlinha_digitavel, 55, 11)
                cmd_ins.Parameters.Add("@verific4", MySqlDbType.VarChar, 1).Value = Mid(wlinha_digitavel, 67, 1)

                cmd_ins.Connection = conn_internet
                conn_internet.Open()
                cmd_ins.ExecuteNonQuery()
                conn_internet.Close()
                cmd_ins.Dispose()
                ' Records the slip locally with the fixed text 'solicitacao web' in place of a
                ' note number, together with the web request id.
                If GravaBoletos(cpfcnpj, WIdTipoArrecadacao, WVencimento, wtotal, wnr_guia, wnrparcela, wtipo, "solicitacao web", wid) <> "" Then
                    Return "Erro Rotina Fechamento"
                End If
            Else
                ' A failed taxpayer lookup aborts with a message before anything is written.
                MsgBox("Erro no Cpf/Cnpj: " & cpfcnpj & " problemas no cadastro ou código do contribuinte!")
                Return "Erro Rotina Fechamento"
            End If
            ' Marks the request as released (situacao 1), which removes it from
            ' VerificaSolicitacoes' list, and stores the nosso numero text and the total. Any
            ' error it raises reaches the catch below.
            atualiza_encerramento(wid, 1, "guia liberada", wnosso_numero, wtotal)
            objGeral.GravarControleImpressao(wnr_guia, wtotal, WIdTipoArrecadacao)
            Return ""
        Catch ex As Exception
            ' The catch closes only conn_internet; the writes done before the failure stay in
            ' place.
            conn_internet.Close()
            Return "Erro Rotina Fechamento"
        End Try
    End Function

    ''' <summary>
    ''' Updates one tb_encerramento row by wid, setting the situation, status text, guide text and
    ''' updated value together. There is no error handling here, so failures surface in the caller,
    ''' and conn_internet must be closed on entry.
    ''' </summary>
    Sub atualiza_encerramento(ByVal wid As Double, ByVal situacao As Integer, ByVal status As String, ByVal nr_guia As String, ByVal valor_corrigido As Decimal)
        Dim cmd_update As New MySqlCommand("", conn_internet)
        cmd_update.CommandText = "update tb_encerramento set situacao=@situacao,status=@status,n_guia=@nr_guia,valor_corrigido=@valor_corrigido where wid=@wid"
        cmd_update.Parameters.Add("@wid", MySqlDbType.Int32).Value = wid
        cmd_update.Parameters.Add("@situacao", MySqlDbType.Int32).Value = situacao
        cmd_update.Parameters.Add("@status", MySqlDbType.VarChar).Value = status
        cmd_update.Parameters.Add("@nr_guia", MySqlDbType.VarChar).Value = nr_guia
        cmd_update.Parameters.Add("@valor_corrigido", MySqlDbType.Decimal).Value = valor_corrigido
        cmd_update.Connection = conn_internet
        conn_internet.Open()
        cmd_update.ExecuteNonQuery()
        conn_internet.Close()
    End Sub

    ''' <summary>
    ''' Adds an entry to the request's reply history with the current time. When chreplica is False,
    ''' it also closes the request as 'recusada\cancelada' with situacao 1, which removes it from
    ''' the pending list. It returns '' on success or 'Erro', closing conn_internet on failure.
    ''' </summary>
    Function atualiza_replica(ByVal wid As Double, ByVal tipo As String, ByVal descricao As String, ByVal chreplica As Boolean)
        Dim cmd_update As MySqlCommand
        Try
            cmd_update = New MySqlCommand("", conn_internet)
            cmd_update.CommandText = "insert into tb_encerramento_replicas (id_encerramento,data,tipo,descricao) values (@id_encerramento,@data,@tipo,@descricao)"
            cmd_update.Parameters.Add("@id_encerramento", MySqlDbType.Int32).Value = wid
            cmd_update.Parameters.Add("@data", MySqlDbType.DateTime).Value = Now
            cmd_update.Parameters.Add("@tipo", MySqlDbType.VarChar).Value = tipo
            cmd_update.Parameters.Add("@descricao", MySqlDbType.VarChar).Value = descricao
            cmd_update.Connection = conn_internet
            conn_internet.Open()
            cmd_update.ExecuteNonQuery()
            conn_internet.Close()
            cmd_update.Dispose()
            ' The same command object is reused after Dispose for the update. Its insert
            ' parameters stay in the collection alongside the new @wid, @situacao and @status.
            If chreplica = False Then
                cmd_update.CommandText = "update tb_encerramento set situacao=@situacao,status=@status where wid=@wid"
                cmd_update.Parameters.Add("@wid", MySqlDbType.Int32).Value = wid
                cmd_update.Parameters.Add("@situacao", MySqlDbType.Int32).Value = 1
                cmd_update.Parameters.Add("@status", MySqlDbType.VarChar).Value = "recusada\cancelada"
                cmd_update.Connection = conn_internet
                conn_internet.Open()
                cmd_update.ExecuteNonQuery()
                conn_internet.Close()
            End If
            Return ""
        Catch ex As Exception
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts the local copy of an issued slip into tb_notaeletronica_boletos, with the logged-in
    ''' user WkCodUsuario and the web request id. It opens conn only when closed, closes it
    ''' afterwards, and returns '' or 'Erro'.
    ''' </summary>
    Function GravaBoletos(ByVal cpfcnpj As String, ByVal id_tipo_arrecadacao As Integer, ByVal vencimento_guia As Date, ByVal valor As Decimal, ByVal nossonumero As Integer, ByVal parcela As Integer, ByVal tipo As String, ByVal nrnota As String, ByVal wid_solicitacao As Double)
        Dim cmd_geraboleto As New SqlCommand("", conn)
        Dim numerodoc As Integer = 0
        Try
            cmd_geraboleto.CommandText = "INSERT INTO tb_notaeletronica_boletos(data_geracao,id_usuario,cpfcnpj,id_tipo_arrecadacao,vencimento_guia,valor,nossonumero,parcela,tipo,nrnota,wid_solicitacao) values (@data_geracao,@id_usuario,@cpfcnpj,@id_tipo_arrecadacao,@vencimento_guia,@valor,@nossonumero,@parcela,@tipo,@nrnota,@wid_solicitacao)"
            cmd_geraboleto.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            cmd_geraboleto.Parameters.Add("@id_usuario", SqlDbType.Int).Value = WkCodUsuario
            cmd_geraboleto.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd_geraboleto.Parameters.Add("@id_tipo_arrecadacao", SqlDbType.Int).Value = id_tipo_arrecadacao
            cmd_geraboleto.Parameters.Add("@vencimento_guia", SqlDbType.Date).Value = vencimento_guia
            cmd_geraboleto.Parameters.Add("@valor", SqlDbType.Decimal).Value = valor
            cmd_geraboleto.Parameters.Add("@nossonumero", SqlDbType.Int).Value = nossonumero
            cmd_geraboleto.Parameters.Add("@parcela", SqlDbType.Int).Value = parcela
            cmd_geraboleto.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd_geraboleto.Parameters.Add("@nrnota", SqlDbType.VarChar, 11).Value = nrnota
            cmd_geraboleto.Parameters.Add("@wid_solicitacao", SqlDbType.BigInt).Value = wid_solicitacao
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd_geraboleto.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the highest existing parcel plus one for the same system 8 key, so existing parcels
    ''' up to 2 give 3. If the query or the addition fails, the catch returns 1. The key values are
    ''' concatenated into the SQL as numbers.
    ''' </summary>
    Function BuscaParcela(ByVal seqsistema As Double, ByVal ano As Integer, ByVal mes As Integer) As Object
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim parcela As Integer = 0
            cmd.CommandText = "Select max(parcela) from tb_cadastro_financeiro WHERE sistema = 8 and seqsistema = " & seqsistema & " and ano = " & ano & " and mes = " & mes & " and cddivida = 0 and cdsubdivida = 0"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            parcela = cmd.ExecuteScalar + 1
            conn.Close()
            Return parcela
        Catch ex As Exception
            conn.Close()
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' ExecuteScalar returns Nothing when no row matches, which becomes 0 in the Integer. Any
    ''' exception also gives 0, and Fechamento treats 0 as not found. If several rows match, the
    ''' first one is used.
    ''' </summary>
    Function BuscaContribuinte(ByVal cpfcnpj As String) As Object
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim contribuinte As Integer = 0
            cmd.CommandText = "Select contribuinte from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contribuinte = cmd.ExecuteScalar
            conn.Close()
            Return contribuinte
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as BuscaContribuinte but reads the cadastro column, with 0 meaning not found or
    ''' failed.
    ''' </summary>
    Function BuscaCadastro(ByVal cpfcnpj As String) As Object
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim contribuinte As Integer = 0
            cmd.CommandText = "Select cadastro from tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj"
            cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            contribuinte = cmd.ExecuteScalar
            conn.Close()
            Return contribuinte
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Reads the fee for the current exercise WkExercicio under system 8 and tributo 99, the same
    ''' 99 that Fechamento uses for the fee line. A missing row or any failure yields 0, so no fee
    ''' is added.
    ''' </summary>
    Function BuscaValorExpediente() As Object
        Try
            Dim cmd As New SqlCommand("", conn)
            Dim valor As Decimal = 0
            cmd.CommandText = "Select valor from tb_tributos WHERE exercicio = " & WkExercicio & " and sistema = 8 and tributo = 99"
            cmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            valor = cmd.ExecuteScalar
            conn.Close()
            Return valor
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts the documents of a request whose statusnf is no longer 0; '0' means all are still
    ''' open and the request may be closed. For types 2 and 3, the join with escrituracao_itens
    ''' counts item rows, so one changed document with three items gives 3. It returns the count, or
    ''' 'Erro' on failure, which the caller detects with IsNumeric.
    ''' </summary>
    Function VerificaStatusWEB(ByVal id As Double, ByVal tipo As String)
        Dim ds As New DataSet
        Dim strSQL As String = ""
        Dim retorno As Integer = 0
        Try
            If tipo = "Notas Emitidas" Then
                strSQL = "SELECT count(*) "
                strSQL = strSQL & "FROM tb_encerramento_det INNER JOIN notas_emitidas ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id and notas_emitidas.statusnf <> 0"
            End If
            If tipo = "Tomador Serviços" Or tipo = "Prestados no Município" Then
                strSQL = "SELECT count(*) "
                strSQL = strSQL & " from tb_encerramento_det INNER JOIN escrituracao ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE INNER JOIN escrituracao_itens ON escrituracao.NUMEROCONTROLE = escrituracao_itens.NUMEROCONTROLE  WHERE tb_encerramento_det.id_encerramento = @id and escrituracao.statusnf <> 0"
            End If
            If tipo = "Declarados - Bancos, Cartórios" Then
                strSQL = "SELECT count(*) "
                strSQL = strSQL & "FROM tb_encerramento_det INNER JOIN declaracao_servicos ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE INNER JOIN itens_declaracao ON declaracao_servicos.NUMEROCONTROLE = itens_declaracao.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id and declaracao_servicos.statusnf <> 0"
            End If
            Dim cmd As New MySqlCommand(strSQL, conn_internet)
            ' Opened only if closed, and closed again after the scalar read so later methods can
            ' open it themselves.
            If conn_internet.State = ConnectionState.Closed Then conn_internet.Open()
            cmd.Parameters.Add("id", MySqlDbType.Double).Value = id
            Dim da As MySqlDataAdapter
            da = New MySqlDataAdapter(cmd)
            retorno = da.SelectCommand.ExecuteScalar
            conn_internet.Close()
            Return retorno
        Catch ex As Exception
            conn_internet.Close()
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Reads the same detail rows that DetalhamentoDet shows, selected by numeric type code, and
    ''' writes one local record per detail row through GravaNotas, all tagged with nosso_numero.
    ''' Fill opens and closes conn_internet itself. The method stops with 'Erro' at the first failed
    ''' insert, and the records already written stay.
    ''' </summary>
    Function GravaNotasFaturadas(ByVal wid As Double, ByVal Tipo As String, ByVal cpfcnpj As String, ByVal nosso_numero As Double)
        Dim ds As New DataSet
        Dim strSQL As String = ""
        Try
            If Tipo = "1" Then
                strSQL = "SELECT tb_encerramento_det.id_encerramento,notas_emitidas.CODIGONF,notas_emitidas.DATAEMISSAO,notas_emitidas.DATACANCELAMENTO,notas_emitidas.STATUSNF,notas_emitidas.CPFCNPJDEST,notas_emitidas.RAZAOSOCIAL,notas_emitidas.INSCRMUNICIPAL,notas_emitidas.INSCREST,notas_emitidas.EMAIL,notas_emitidas.ENDERECO,notas_emitidas.NUMERO,notas_emitidas.COMPLEMENTO,notas_emitidas.BAIRRO,notas_emitidas.CIDADE,notas_emitidas.ESTADO,notas_emitidas.CEP,notas_emitidas.TELEFONE,notas_emitidas.DESCONTOINCONDICIONAL,notas_emitidas.OUTROSDESCONTOS,notas_emitidas.PISBASE,notas_emitidas.PISALIQUOTA,notas_emitidas.COFINSBASE,notas_emitidas.COFINSALIQUOTA,notas_emitidas.CSLLBASE,notas_emitidas.CSLLALIQUOTA,notas_emitidas.INSSBASE,notas_emitidas.INSSALIQUOTA,notas_emitidas.IRRFBASE,notas_emitidas.IRRFALIQUOTA,notas_emitidas.VALORLIQUIDOAPAGAR,notas_emitidas.VALORDOCUMENTO,notas_emitidas.VALORISSQN,notas_emitidas.VALORRETIDO,notas_emitidas.VALORRECOLHER "
                strSQL = strSQL & "FROM tb_encerramento_det INNER JOIN notas_emitidas ON tb_encerramento_det.numero_controle = notas_emitidas.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If Tipo = "2" Or Tipo = "3" Then
                strSQL = "SELECT tb_encerramento_det.id_encerramento, escrituracao.CPFCNPJPREST, escrituracao.NOMEPREST,escrituracao.ENDPREST,escrituracao.NUMEROPREST,escrituracao.CIDADEPREST,escrituracao.ESTADOPREST,escrituracao.BAIRROPREST,escrituracao.CEPPREST,escrituracao.TELEFONEPREST,escrituracao.CODIGONF,escrituracao.SERIENF,escrituracao.DATAEMISSAO,escrituracao.DATACANCELAMENTO,escrituracao.STATUSNF,escrituracao.DATAESCRITURACAO,escrituracao_itens.DESCRICAOSERVICO,escrituracao_itens.VALOR,escrituracao_itens.ALIQUOTA,escrituracao_itens.VALORISS,escrituracao_itens.RETIDO "
                strSQL = strSQL & " from tb_encerramento_det INNER JOIN escrituracao ON tb_encerramento_det.numero_controle = escrituracao.NUMEROCONTROLE INNER JOIN escrituracao_itens ON escrituracao.NUMEROCONTROLE = escrituracao_itens.NUMEROCONTROLE  WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            If Tipo = "4" Then
                strSQL = "SELECT tb_encerramento_det.id_encerramento,declaracao_servicos.MES_COMPETENCIA,declaracao_servicos.ANO_COMPETENCIA,declaracao_servicos.DATACANCELAMENTO,declaracao_servicos.STATUSNF,declaracao_servicos.VALORTOTALBASE,declaracao_servicos.VALORRECOLHER,itens_declaracao.ATIVIDADE,itens_declaracao.DESCRICAOSERVICO,itens_declaracao.ALIQUOTA,itens_declaracao.VALORSERVICO,itens_declaracao.ISSSERVICO "
                strSQL = strSQL & "FROM tb_encerramento_det INNER JOIN declaracao_servicos ON tb_encerramento_det.numero_controle = declaracao_servicos.NUMEROCONTROLE INNER JOIN itens_declaracao ON declaracao_servicos.NUMEROCONTROLE = itens_declaracao.NUMEROCONTROLE WHERE tb_encerramento_det.id_encerramento = @id"
            End If
            Dim da As New MySqlDataAdapter(strSQL, conn_internet)
            da.SelectCommand.Parameters.Add("@id", MySqlDbType.Double).Value = wid
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                ' Types 1 to 3 record the document's CODIGONF as the note, while type 4 records 0.
                ' Both pass the request id id_encerramento as numero_controle. Types 2 and 3 give
                ' one row per item, so a document with several items is written once per item.
                If Tipo <> "4" Then
                    If GravaNotas(Tipo, Now, Now, cpfcnpj, row("codigonf").ToString, row("id_encerramento").ToString, nosso_numero) <> "" Then Return "Erro"
                Else
                    If GravaNotas(Tipo, Now, Now, cpfcnpj, 0, row("id_encerramento").ToString, nosso_numero) <> "" Then Return "Erro"
                End If
            Next
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Inserts one billed-note record. data_inicial and data_final both receive Now from the
    ''' caller, and nota, numero_controle and the nosso numero are stored as BigInt. It opens conn
    ''' only when closed, closes it afterwards, and returns '' or 'Erro'.
    ''' </summary>
    Function GravaNotas(ByVal tipo As String, ByVal data_inicial As Date, ByVal data_final As Date, ByVal cpfcnpj As String, ByVal nota As Double, ByVal numero_controle As Double, ByVal nossonumero As Double)
        Dim cmd_ins As New SqlCommand("", conn)
        Dim id_cadastro As Integer = 0
        Try
            cmd_ins.CommandText = "INSERT INTO tb_notaeletronica_notas_faturadas(tipo,data_inicial,data_final,cpfcnpj,nota,numero_controle,nosso_numero,data_geracao) values (@tipo,@data_inicial,@data_final,@cpfcnpj,@nota,@numero_controle,@nosso_numero,@data_geracao)"
            cmd_ins.Parameters.Add("@tipo", SqlDbType.VarChar, 30).Value = tipo
            cmd_ins.Parameters.Add("@data_inicial", SqlDbType.Date).Value = data_inicial
            cmd_ins.Parameters.Add("@data_final", SqlDbType.Date).Value = data_final
            cmd_ins.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
            cmd_ins.Parameters.Add("@nota", SqlDbType.BigInt).Value = nota
            cmd_ins.Parameters.Add("@numero_controle", SqlDbType.BigInt).Value = numero_controle
            cmd_ins.Parameters.Add("@nosso_numero", SqlDbType.BigInt).Value = nossonumero
            cmd_ins.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            cmd_ins.ExecuteNonQuery()
            conn.Close()
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

End Class
