' Queries and prints electronic-invoice movement for FrmNotaEletronica_Movimentacao. It uses a
' local SQL Server connection (CadSis.conn) for fiscal registers and the web configuration row,
' and a MySQL connection (CadSis.conn_internet) for issued notes and their items. Consultar and
' ConsultarItens read the configuration row and connect through CadSis.ConectaInternet; only then
' do they call Consulta or ConsultaItens, which fill and label the grid passed in. SomarValores
' reads the bound rows of DataGridView1 by cell index, so it depends on the column order that
' Consulta selects. Imprimir sends a parameter to a service client chosen by system code and
' CadSis.WkCodFirma, then opens any link found in the reply.
Imports MySql.Data
Imports MySql.Data.MySqlClient

Public Class dbNotaEletronica_Movimentacao
    Public BotaoConsulta As Boolean = False
    ''' <summary>
    ''' Resets the filter controls: an empty CPF/CNPJ, no fiscal register selected, both dates set
    ''' to the current moment, and the status combo back to its first entry.
    ''' </summary>
    Sub Limpar()
        FrmNotaEletronica_Movimentacao.TxtCpfCnpj.Text = ""
        FrmNotaEletronica_Movimentacao.CmbCadFiscal.SelectedValue = -1
        FrmNotaEletronica_Movimentacao.TxtDataIni.Value = Now
        FrmNotaEletronica_Movimentacao.TxtDataFin.Value = Now
        FrmNotaEletronica_Movimentacao.CmbStatus.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Returns "Erro" when no tb_cadastro_fiscal row has this exact cpfcnpj, and "" when at least
    ''' one does, so callers test the text rather than a Boolean. A Nothing argument is searched as
    ''' the empty string.
    ''' </summary>
    Function BuscaCadastroFiscal(ByVal cpfcnpj As String)
        Dim cmd As New SqlClient.SqlCommand("", CadSis.conn)
        Dim Total As Integer
        cmd.CommandText = "Select count(*) from tb_cadastro_fiscal where cpfcnpj = @cpfcnpj"
        cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = If(cpfcnpj, "")
        cmd.Connection = CadSis.conn
        ' Opens the shared connection only if it is closed. The connection is closed again right
        ' after the query, whatever its state was before the call.
        If CadSis.conn.State = ConnectionState.Closed Then
            CadSis.conn.Open()
        End If
        ' ExecuteScalar returns the count as an Object, which is converted implicitly to Integer
        ' for the test below.
        Total = cmd.ExecuteScalar

        CadSis.conn.Close()

        If Total = 0 Then
            Return "Erro"
        Else
            Return ""
        End If
    End Function
    Sub AlimentaCadastroFiscal()
        Try
            ' Only registers flagged notaeletronica = 'Sim' are listed, sorted by razaosocial.
            ' SqlDataAdapter.Fill opens a closed connection itself and closes it again, so no
            ' explicit Open is needed.
            Dim da As New SqlClient.SqlDataAdapter("select * from tb_cadastro_fiscal where notaeletronica = 'Sim' order by razaosocial", CadSis.conn)
            Dim dtb As New DataSet
            da.Fill(dtb)
            ' The combo displays razaosocial, but SelectedValue yields the cpfcnpj of the chosen
            ' row.
            FrmNotaEletronica_Movimentacao.CmbCadFiscal.DataSource = dtb.Tables(0).DefaultView
            FrmNotaEletronica_Movimentacao.CmbCadFiscal.DisplayMember = "razaosocial"
            FrmNotaEletronica_Movimentacao.CmbCadFiscal.ValueMember = "cpfcnpj"
            If CadSis.conn.State = ConnectionState.Open Then
                CadSis.conn.Close()
            End If

        Catch ex As Exception
            ' On any failure the combo keeps its previous binding, and the error is not reported.
            If CadSis.conn.State = ConnectionState.Open Then
                CadSis.conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Picks one of four SELECTs for the web MySQL database. Status 9 means any non-null StatusNF,
    ''' while any other value must match StatusNF exactly; an empty cpfcnpj drops the provider
    ''' filter. For example, status 9 with "" lists every note with a status issued between the two
    ''' dates.
    ''' </summary>
    Sub Consulta(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal datainicial As Date, ByVal datafinal As Date, ByVal status As Integer)
        Try
            Dim ds As New DataSet
            Dim sql As String
            If status = 9 Then
                If cpfcnpj = "" Then
                    ' The nota table is joined to cadfiscal on cpfcnpj, so notes whose provider
                    ' has no cadfiscal row are left out. date() strips the time, so both end dates
                    ' are included whole.
                    sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime FROM notas_emitidas as nota,cadfiscal WHERE not StatusNF is null and nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) BETWEEN @dataini AND @datafin"
                Else
                    sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime FROM notas_emitidas as nota,cadfiscal WHERE not StatusNF is null and nota.cpfcnpj = cadfiscal.cpfcnpj and nota.cpfcnpj=@cpfcnpj and date(nota.dataemissao) BETWEEN @dataini AND @datafin"
                End If
            Else
                If cpfcnpj = "" Then
                    sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime FROM notas_emitidas as nota,cadfiscal WHERE StatusNF=@status and nota.cpfcnpj = cadfiscal.cpfcnpj and date(nota.dataemissao) BETWEEN @dataini AND @datafin"
                Else
                    sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime FROM notas_emitidas as nota,cadfiscal WHERE StatusNF=@status and nota.cpfcnpj = cadfiscal.cpfcnpj and nota.cpfcnpj=@cpfcnpj and date(nota.dataemissao) BETWEEN @dataini AND @datafin"
                End If
            End If

            Dim cm As MySql.Data.MySqlClient.MySqlCommand
            'Abre a conexão
            Try
                ' Open is called unconditionally, which requires conn_internet to be closed on
                ' entry. The Finally block below closes it after each run.
                CadSis.conn_internet.Open()
                'Cria um objeto Command
                cm = New MySqlCommand(sql, CadSis.conn_internet)
                'Passo os parametros da instrucao SQL
                If status <> 9 Then
                    ' Parameters are added only when their placeholder appears in the chosen SQL,
                    ' mirroring the branches above: status unless it is 9, and cpfcnpj unless it
                    ' is empty.
                    cm.Parameters.Add("status", MySqlDbType.Int32).Value = status
                End If
                cm.Parameters.Add("dataini", MySqlDbType.Date).Value = datainicial
                cm.Parameters.Add("datafin", MySqlDbType.Date).Value = datafinal
                If cpfcnpj <> "" Then
                    cm.Parameters.Add("cpfcnpj", MySqlDbType.VarString, 14).Value = cpfcnpj
                End If
                Dim dt As MySqlDataAdapter
                dt = New MySqlDataAdapter(cm)
                ' Constraint checking is switched off before Fill loads the result rows.
                ds.EnforceConstraints = False
                dt.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message())

            Catch ex As Exception
                ' Other errors are shown to the user, and execution continues to the binding
                ' below. If nothing was filled, ds.Tables(0) throws there and the outer Catch ends
                ' the method without a message.
                MsgBox(ex.Message)
            Finally
                'Fechar conexão
                CadSis.conn_internet.Close()
                cm.Dispose()
            End Try


            ' DataMember is set to the table name, since DataTable.ToString returns TableName, so
            ' the grid shows the single result table. The indexes below follow the SELECT list
            ' order: 0 is numerocontrole and 19 is regime.
            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            grid.Columns(0).HeaderText = "Controle"
            grid.Columns(1).HeaderText = "Nota N.º"
            grid.Columns(2).HeaderText = "CPF/CNPJ Prest."
            grid.Columns(3).HeaderText = "Emissão"
            grid.Columns(4).HeaderText = "Cancelada"
            grid.Columns(5).HeaderText = "ST"
            grid.Columns(6).HeaderText = "Tomador"
            grid.Columns(7).HeaderText = "CPF/CNPJ Tomador"
            grid.Columns(8).HeaderText = "email"
            grid.Columns(9).HeaderText = "Endereço Tomador"
            grid.Columns(10).HeaderText = "N.º"
            grid.Columns(11).HeaderText = "Bairro"
            grid.Columns(12).HeaderText = "Cidade"
            grid.Columns(13).HeaderText = "UF"
            grid.Columns(14).HeaderText = "Telefone"
            grid.Columns(15).HeaderText = "Valor Nota"
            grid.Columns(16).HeaderText = "Vlr ISSQN."
            grid.Columns(17).HeaderText = "Vlr Retido"
            grid.Columns(18).HeaderText = "Vlr Recolher"
            grid.Columns(19).HeaderText = "Regime"


            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 75
            grid.Columns(2).Width = 115
            grid.Columns(3).Width = 70
            grid.Columns(4).Width = 70
            grid.Columns(5).Width = 25
            grid.Columns(6).Width = 200
            grid.Columns(7).Width = 130
            grid.Columns(8).Width = 130
            grid.Columns(9).Width = 200
            grid.Columns(10).Width = 50
            grid.Columns(11).Width = 100
            grid.Columns(12).Width = 100
            grid.Columns(13).Width = 30
            grid.Columns(14).Width = 90
            grid.Columns(15).Width = 90
            grid.Columns(16).Width = 90
            grid.Columns(17).Width = 90
            grid.Columns(18).Width = 90
            grid.Columns(19).Width = 120
            ' Only the local connection is checked here, because conn_internet was already closed
            ' in the inner Finally.
            If CadSis.conn.State = ConnectionState.Open Then
                CadSis.conn.Close()
            End If

        Catch ex As Exception
            ' Any failure while building the query or formatting the grid is swallowed, and the
            ' grid stays as far as it got.
            If CadSis.conn.State = ConnectionState.Open Then
                CadSis.conn.Close()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Loads the items of one note, matched on numerocontrole, into the grid. Like Consulta, it
    ''' needs conn_internet closed on entry and closes it afterwards. Any exception during binding
    ''' or formatting is swallowed silently.
    ''' </summary>
    Sub ConsultaItens(ByVal grid As DataGridView, ByVal numerocontrole As Double)
        Try
            Dim ds As New DataSet
            Dim sql As String
            ' The column order here fixes the indexes used for headers and widths below: 0 is
            ' atividade and 6 is iss_tomador.
            sql = "SELECT atividade,descricaoservico,aliquota,valorservico,issservico,cidadeservico,iss_tomador FROM itens_nota WHERE numerocontrole =  @numerocontrole"

            Dim cm As MySql.Data.MySqlClient.MySqlCommand
            'Abre a conexão
            Try
                CadSis.conn_internet.Open()
                'Cria um objeto Command
                cm = New MySqlCommand(sql, CadSis.conn_internet)
                'Passo os parametros da instrucao SQL
                cm.Parameters.Add("numerocontrole", MySqlDbType.Double).Value = numerocontrole
                Dim dt As MySqlDataAdapter
                dt = New MySqlDataAdapter(cm)
                ds.EnforceConstraints = False
                dt.Fill(ds)

            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message())

            Catch ex As Exception
                ' The error is shown and execution falls through to the binding. If no table
                ' exists, the outer empty Catch ends the method.
                MsgBox(ex.Message)
            Finally
                'Fechar conexão
                CadSis.conn_internet.Close()
                cm.Dispose()
            End Try


            grid.DataSource = ds
            grid.DataMember = ds.Tables(0).ToString

            grid.Columns(0).HeaderText = "Atividade"
            grid.Columns(1).HeaderText = "Descrição"
            grid.Columns(2).HeaderText = "Alìquota"
            grid.Columns(3).HeaderText = "Vlr. Serviço"
            grid.Columns(4).HeaderText = "Vlr. ISS"
            grid.Columns(5).HeaderText = "Devido p/"
            grid.Columns(6).HeaderText = "Retido"

            grid.Columns(0).Width = 50
            grid.Columns(1).Width = 100
            grid.Columns(2).Width = 50
            grid.Columns(3).Width = 70
            grid.Columns(4).Width = 70
            grid.Columns(5).Width = 70
            grid.Columns(6).Width = 60
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns "" when the web query ran, a message when configuration or connection fails, and
    ''' "Erro" if reading the configuration throws. An empty result does not prove the grid was
    ''' filled, because Consulta shows or swallows its own errors.
    ''' </summary>
    Function Consultar(ByVal grid As DataGridView, ByVal cpfcnpj As String, ByVal datainicial As Date, ByVal datafinal As Date, ByVal status As Integer)
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim nome_base As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim msg_erro As String = ""
        Try
            Dim ds As New DataSet
            ' Reads the configuration row named notaeletronica from the local database. Only the
            ' first matching row is used.
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", CadSis.conn)
            adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            adp.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                host_name = row("host_name").ToString
                nome_base = row("data_base").ToString
                usuario = row("usuario").ToString
                porta = row("porta").ToString
                senha = CadSis.Crypt(row("senha"))
                versao = row("versao").ToString
                ' porta is not checked, so an empty port is passed on to ConectaInternet. versao
                ' must be non-empty, although this method only checks it.
                If host_name = "" Or nome_base = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    msg_erro = "Parâmetros de configuração inválido!"
                Else
                    ' Consulta runs only when ConectaInternet returns an empty string. Any other
                    ' text is returned to the caller as the error.
                    msg_erro = CadSis.ConectaInternet(host_name, usuario, senha, nome_base, porta)
                    If msg_erro = "" Then
                        Consulta(grid, cpfcnpj, datainicial, datafinal, status)
                    End If
                End If
            Else
                msg_erro = "Configurar conexão com o banco de dados web"
            End If
            Return msg_erro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Follows the same configuration and connection steps as Consultar and ends in ConsultaItens
    ''' for one note's numerocontrole. Its return values follow the same three cases: "", a message,
    ''' or "Erro".
    ''' </summary>
    Function ConsultarItens(ByVal grid As DataGridView, ByVal numerocontrole As Double)
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim nome_base As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim msg_erro As String = ""
        Try
            Dim ds As New DataSet
            Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", CadSis.conn)
            adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            adp.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                host_name = row("host_name").ToString
                nome_base = row("data_base").ToString
                usuario = row("usuario").ToString
                porta = row("porta").ToString
                senha = CadSis.Crypt(row("senha"))
                versao = row("versao").ToString
                If host_name = "" Or nome_base = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    msg_erro = "Parâmetros de configuração inválido!"
                Else
                    msg_erro = CadSis.ConectaInternet(host_name, usuario, senha, nome_base, porta)
                    If msg_erro = "" Then
                        ConsultaItens(grid, numerocontrole)
                    End If
                End If
            Else
                msg_erro = "Configurar conexão com o banco de dados web"
            End If
            Return msg_erro
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Totals the rows now in DataGridView1 by cell index, so it must run after Consulta has bound
    ''' the grid. In each regime pair, "1" sums Valor Nota (cell 15) and "2" sums Vlr Recolher (cell
    ''' 18). A regime that is not one of the four exact texts, or is null, falls into Outros. For
    ''' example, a SIMPLES NACIONAL row of 1000 with 20 to collect plus a MEI row of 500 with 0 give
    ''' Qtd 2, Total Nota 1500, Simples 1000 and 20, and MEI 500 and 0.
    ''' </summary>
    Sub SomarValores()
        Dim qtd As Integer = 0
        Dim totalnota As Decimal = 0, totaliss As Decimal = 0
        Dim totalissretido As Decimal = 0, totalissdevido As Decimal = 0
        Dim simples1 As Decimal = 0, simples2 As Decimal = 0
        Dim autonomo1 As Decimal = 0, autonomo2 As Decimal = 0
        Dim mei1 As Decimal = 0, mei2 As Decimal = 0
        Dim fixo1 As Decimal = 0, fixo2 As Decimal = 0
        Dim outros1 As Decimal = 0, outros2 As Decimal = 0

        ' Cell indexes 15 to 19 rely on the column order selected by Consulta. If that SELECT list
        ' changes, these indexes must change with it.
        For Each Row As DataGridViewRow In FrmNotaEletronica_Movimentacao.DataGridView1.Rows
            qtd += 1
            ' The DBNull checks skip missing amounts. A cell value that is neither DBNull nor
            ' numeric would throw on the implicit conversion to Decimal.
            If Not IsDBNull(Row.Cells(15).Value) Then
                totalnota += Row.Cells(15).Value
            End If
            If Not IsDBNull(Row.Cells(16).Value) Then
                totaliss += Row.Cells(16).Value
            End If
            If Not IsDBNull(Row.Cells(17).Value) Then
                totalissretido += Row.Cells(17).Value
            End If
            If Not IsDBNull(Row.Cells(18).Value) Then
                totalissdevido += Row.Cells(18).Value
            End If
            ' Convert.ToString turns DBNull into an empty string, so a null regime is compared
            ' without throwing. Matching is exact and case-sensitive, so "Mei" would not count as
            ' MEI.
            If Convert.ToString(Row.Cells(19).Value) = "SIMPLES NACIONAL" Then
                If Not IsDBNull(Row.Cells(15).Value) Then
                    simples1 += Row.Cells(15).Value
                End If
                If Not IsDBNull(Row.Cells(18).Value) Then
                    simples2 += Row.Cells(18).Value
                End If
            Else
                If Convert.ToString(Row.Cells(19).Value) = "AUTONOMO" Then
                    If Not IsDBNull(Row.Cells(15).Value) Then
                        autonomo1 += Row.Cells(15).Value
                    End If
                    If Not IsDBNull(Row.Cells(18).Value) Then
                        autonomo2 += Row.Cells(18).Value
                    End If
                Else
                    If Convert.ToString(Row.Cells(19).Value) = "MEI" Then
                        If Not IsDBNull(Row.Cells(15).Value) Then
                            mei1 += Row.Cells(15).Value
                        End If
                        If Not IsDBNull(Row.Cells(18).Value) Then
                            mei2 += Row.Cells(18).Value
                        End If
                    Else
                        If Convert.ToString(Row.Cells(19).Value) = "FIXO ANUAL" Then
                            If Not IsDBNull(Row.Cells(15).Value) Then
                                fixo1 += Row.Cells(15).Value
                            End If
                            If Not IsDBNull(Row.Cells(18).Value) Then
                                fixo2 += Row.Cells(18).Value
                            End If
                        Else
                            If Not IsDBNull(Row.Cells(15).Value) Then
                                outros1 += Row.Cells(15).Value
                            End If
                            If Not IsDBNull(Row.Cells(18).Value) Then
                                outros2 += Row.Cells(18).Value
                            End If
                        End If
                    End If
                End If
            End If
        Next
        ' FormatNumber applies regional settings for separators and decimal places. qtd is
        ' assigned as plain text.
        FrmNotaEletronica_Movimentacao.TxtQtd.Text = qtd
        FrmNotaEletronica_Movimentacao.TxtTotalNota.Text = FormatNumber(totalnota)
        FrmNotaEletronica_Movimentacao.TxtTotalIss.Text = FormatNumber(totaliss)
        FrmNotaEletronica_Movimentacao.TxtValorIssRetido.Text = FormatNumber(totalissretido)
        FrmNotaEletronica_Movimentacao.TxtValorIssDevido.Text = FormatNumber(totalissdevido)
        FrmNotaEletronica_Movimentacao.TxtSimples1.Text = FormatNumber(simples1)
        FrmNotaEletronica_Movimentacao.TxtSimples2.Text = FormatNumber(simples2)
        FrmNotaEletronica_Movimentacao.TxtAutonomo1.Text = FormatNumber(autonomo1)
        FrmNotaEletronica_Movimentacao.TxtAutonomo2.Text = FormatNumber(autonomo2)
        FrmNotaEletronica_Movimentacao.TxtMei1.Text = FormatNumber(mei1)
        FrmNotaEletronica_Movimentacao.TxtMei2.Text = FormatNumber(mei2)
        FrmNotaEletronica_Movimentacao.TxtFixoAnual1.Text = FormatNumber(fixo1)
        FrmNotaEletronica_Movimentacao.TxtFixoAnual2.Text = FormatNumber(fixo2)
        FrmNotaEletronica_Movimentacao.TxtOutros1.Text = FormatNumber(outros1)
        FrmNotaEletronica_Movimentacao.TxtOutros2.Text = FormatNumber(outros2)
    End Sub

    ''' <summary>
    ''' Picks a service client by cod_sistema and, for NFS, also by CadSis.WkCodFirma, then calls
    ''' Wsimpnota with parametro. The checks are separate Ifs, not ElseIf, so every one is tested.
    ''' With no match, erro stays empty and nothing opens. The function always returns "", so
    ''' callers never see the service reply.
    ''' </summary>
    Function Imprimir(ByVal parametro As String, ByVal cod_sistema As String)
        Dim erro As String = ""
        Dim arquivo As String, pos As Integer

        If cod_sistema = "NFS" And CadSis.WkCodFirma = 11 Then
            Dim proxy As New MACwebservice.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        ' The NFG, NPL, NEV, MON, NFI and NLU branches ignore WkCodFirma.
        If cod_sistema = "NFG" Then
            Dim proxy As New IxmeVo.NFGServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 95 Then
            Dim proxy As New NHAwebservice.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 17 Then
            Dim proxy As New GarteVel.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 15 Then
            Dim proxy As New SeldeLia.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 19 Then
            Dim proxy As New JalteRia.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 110 Then
            Dim proxy As New ASPwebservice.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 62 Then
            Dim proxy As New NFSFentetra.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NPL" Then
            Dim proxy As New NPLwebservice.NPLServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = 28 Then
            Dim proxy As New CybeLia.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NEV" Then
            Dim proxy As New BraleTor.NEVServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        ' MON uses the same client type as the NFS branch for WkCodFirma 15.
        If cod_sistema = "MON" Then
            Dim proxy As New SeldeLia.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFI" Then
            Dim proxy As New NFIwebservice.NFIServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NLU" Then
            Dim proxy As New NLUwebservice.NLUServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = "96" Then
            Dim proxy As New NFSwebservice.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        If cod_sistema = "NFS" And CadSis.WkCodFirma = "101" Then
            Dim proxy As New TFRwebservice.NFSServicesClient
            erro = proxy.Wsimpnota(parametro)
        End If
        ' IndexOf is zero-based and Mid is one-based, so pos + 1 starts at the h. For a reply "Ok
        ' http...", pos is 3, Mid begins at character 4 and takes up to 500 characters. Because
        ' the test is pos > 0, a reply that begins with http, or has none, opens nothing.
        pos = erro.IndexOf("http")
        If pos > 0 Then
            arquivo = Mid(erro, pos + 1, 500)
            ' Process.Start hands the extracted text to the shell, which opens it with the default
            ' handler for its kind, such as a browser for a web address.
            Process.Start(arquivo)
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Returns the versao field of the notaeletronica configuration row, the same field Consultar
    ''' requires to be non-empty, or "" when the row is missing. Errors from Fill are not caught
    ''' here and reach the caller.
    ''' </summary>
    Function BuscaCodigoSistemaOnline()
        Dim ds As New DataSet
        Dim adp As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", CadSis.conn)
        adp.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
        adp.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = ds.Tables(0).Rows(0)
            Return row("versao").ToString
        Else : Return ""
        End If
    End Function

End Class
