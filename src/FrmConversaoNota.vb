' Moves electronic service invoice data between a local SQL Server database and a remote MySQL
' database. The local database is reached through the shared connection conn. The remote one uses
' conn_internet, opened by ConectaInternet with settings read from tb_configuracao_web. Each
' button runs one batch: granting web access to registered taxpayers, copying issued invoices from
' MySQL into nfs_nota, renumbering service item codes and rates, or loading staged _notas and
' _itens rows into nfs_nota and nfs_servicos. The batches loop row by row, opening and closing
' conn around each command, and report progress in lblconversao with DoEvents so the window keeps
' repainting. Items can only be attached after their invoice exists, because NotaUniaoItens looks
' up the nfs_nota ids that NotaUniao writes.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Public Class FrmConversaoNota

    ''' <summary>
    ''' For every fiscal registration flagged for electronic invoices, this gives the taxpayer an
    ''' initial password, logs that step, and creates or enables the web access rights row keyed by
    ''' the CPF/CNPJ.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click

        Dim tabela As New DataSet
        Dim sql As String = ""
        Dim cpfcnpj As String = ""
        Dim senha As String = ""
        Dim contribuinte As Double = 0

        ' The WHERE excludes null cpfcnpj, so assigning row("cpfcnpj") to a String below does not
        ' meet DBNull. Ordering by cadastro fixes the order in which rows are processed and shown
        ' in lblconversao.
        sql = "SELECT dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.contribuinte, dbo.tb_contribuinte.nome, " & _
              "dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.notaeletronica " & _
              "FROM dbo.tb_cadastro_fiscal INNER JOIN " & _
              "dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo " & _
              "WHERE dbo.tb_cadastro_fiscal.notaeletronica = 'Sim' and not dbo.tb_cadastro_fiscal.cpfcnpj is null order by cadastro"
        ' Fill opens conn itself when it is closed and returns it to that state, so no explicit
        ' Open is needed before loading the registrations.
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(tabela)

        For Each row As DataRow In tabela.Tables(0).Rows
            cpfcnpj = row("cpfcnpj")
            ' Empty CPF/CNPJ values pass the SQL filter but are skipped here, so no password, log
            ' or access row is created for them.
            If cpfcnpj <> "" Then
                ' The initial password is the first four characters of the document number, e.g.
                ' "12345678000199" gives "1234". Mid returns the whole string when it is shorter
                ' than four characters.
                senha = Mid(row("cpfcnpj"), 1, 4)
                contribuinte = row("contribuinte")

                Dim cmd_01 As New SqlClient.SqlCommand("", conn)

                ' The "senha is null or senha=''" condition only fills in missing passwords, so
                ' running the conversion again does not overwrite a password the taxpayer already
                ' has. The taxpayer type is set to Tomador in the same statement, and only for
                ' those same rows.
                cmd_01.CommandText = "update tb_contribuinte set senha = @senha,tipo_contribuinte=@tipo_contribuinte where codigo=@codigo and (senha is null or senha='')"
                cmd_01.Parameters.Add("@senha", SqlDbType.VarChar).Value = senha
                cmd_01.Parameters.Add("@tipo_contribuinte", SqlDbType.VarChar).Value = "Tomador"
                cmd_01.Parameters.Add("@codigo", SqlDbType.Int).Value = contribuinte
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd_01.ExecuteNonQuery()

                cmd_01 = Nothing

                ' Closing after each command keeps conn closed between steps, which the
                ' unconditional Open further down depends on.
                conn.Close()

                Dim cmd_02 As New SqlClient.SqlCommand("", conn)

                ' The log row is written for every processed registration, even when the update
                ' above matched no row because a password already existed. The ip column receives
                ' a fixed marker text rather than an address.
                cmd_02.CommandText = "insert into web_tb_contribuinte_log(contribuinte,senha,ip,data) values (@contribuinte,@senha,@ip,@data)"
                cmd_02.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
                cmd_02.Parameters.Add("@senha", SqlDbType.VarChar, 20).Value = senha
                cmd_02.Parameters.Add("@ip", SqlDbType.VarChar, 50).Value = "conversão bw"
                cmd_02.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmd_02.ExecuteNonQuery()

                cmd_02 = Nothing

                conn.Close()

                '----------------------------------------------
                '| Inserindo opção para gerar nota eletrônica |
                '----------------------------------------------
                Dim sql11 As String = ""
                Dim cmd11 As New SqlClient.SqlCommand("", conn)
                Dim qtde11 As Integer = 0
                ' The count decides between updating the existing access row and inserting a new
                ' one, so in both cases the document ends with Escrituracao and NotaFiscal set to
                ' 1.
                cmd11.CommandText = "Select count(*) from web_tb_DireitosAcesso where cpfcnpj = @cpfcnpj"
                cmd11.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
                cmd11.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' ExecuteScalar returns the count as Object, and it is converted implicitly to
                ' Integer here.
                qtde11 = cmd11.ExecuteScalar
                conn.Close()

                If qtde11 > 0 Then
                    sql11 = "update web_tb_DireitosAcesso set escrituracao = 1,NotaFiscal=1 where cpfcnpj=@wcpfcnpj"
                Else
                    ' New rows grant only Escrituracao and NotaFiscal, record WkCodUsuario as the
                    ' authorizing user, and set ITBI, EscrituracaoFinanceira and Web to 0. The
                    ' update branch leaves those other columns as they were.
                    sql11 = "insert into web_tb_DireitosAcesso(CPFCNPJ,IDUsuarioAutorizador,ITBI,Escrituracao,EscrituracaoFinanceira,NotaFiscal,Web) values (@wcpfcnpj,@wcodusuario,0,1,0,1,0)"
                End If

                Dim cmd12 As New SqlClient.SqlCommand("", conn)

                cmd12.CommandText = sql11
                cmd12.Parameters.Add("@wcpfcnpj", SqlDbType.VarChar, 14).Value = cpfcnpj
                cmd12.Parameters.AddWithValue("@wcodusuario", WkCodUsuario)
                ' This Open has no state check. It works because conn was closed right after the
                ' count query.
                conn.Open()
                cmd12.ExecuteNonQuery()

                cmd12 = Nothing

                conn.Close()

                ' Shows the taxpayer code of the row just processed, so progress is visible during
                ' long runs.
                lblconversao.Text = CStr(contribuinte)
                lblconversao.Refresh()
            End If

            ' DoEvents lets the form repaint and handle input between rows, so other buttons can
            ' be clicked while this loop is still running.
            My.Application.DoEvents()

        Next

        MsgBox("Conversão Gerada com Sucesso!", MsgBoxStyle.Information)
        lblconversao.Text = "Concluido!"
        lblconversao.Refresh()
    End Sub

    ''' <summary>
    ''' The message returned by Consultar is discarded here, so configuration or connection errors
    ''' produce no text from this button.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Consultar()
    End Sub

    ''' <summary>
    ''' Loads the remote connection settings, opens the MySQL connection through ConectaInternet
    ''' and, on success, runs Consulta. It returns an empty string when the import path was taken
    ''' and an error message otherwise; the result is typed as Object because no return type is
    ''' declared.
    ''' </summary>
    Public Function Consultar()
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim data_base As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim site As String
        Dim erro As String = ""
        Dim reg As DataSet = New DataSet

        ' The settings come from the tb_configuracao_web row named notaeletronica, and only the
        ' first matching row is read.
        Dim da As SqlClient.SqlDataAdapter = _
            New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)

        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"

        da.Fill(reg)

        If reg.Tables(0).Rows.Count > 0 Then
            With reg.Tables(0).Rows(0)
                host_name = CStr(.Item("host_name").ToString)
                data_base = CStr(.Item("data_base").ToString)
                porta = CStr(.Item("porta").ToString)
                usuario = CStr(.Item("usuario").ToString)
                ' The stored password goes through Crypt before use. The other fields are taken as
                ' text, with DBNull becoming an empty string through ToString.
                senha = Crypt(.Item("senha"))
                versao = CStr(.Item("versao").ToString)
                site = CStr(.Item("site").ToString)

                ' porta and site may be empty, while host, database, user, password and versao are
                ' all required.
                If host_name = "" Or data_base = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    erro = "Parâmetros de configuração inválido!"
                Else
                    ' The return value of ConectaInternet is treated as the error text, and only
                    ' an empty result lets the import run.
                    erro = ConectaInternet(host_name, usuario, senha, data_base, porta)
                    If erro = "" Then
                        Consulta()
                    End If

                End If
            End With
        Else
            erro = "Configurar conexão com o banco de dados web"
        End If
        ' Assigning to the function name sets its return value.
        Consultar = erro
    End Function

    ''' <summary>
    ''' Performs the same configuration and connection steps as Consultar, but the import itself is
    ''' done by Consulta1, which is reached from Button6.
    ''' </summary>
    Public Function Consultar1()
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim data_base As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim site As String
        Dim erro As String = ""
        Dim reg As DataSet = New DataSet

        Dim da As SqlClient.SqlDataAdapter = _
            New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)

        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"

        da.Fill(reg)

        If reg.Tables(0).Rows.Count > 0 Then
            With reg.Tables(0).Rows(0)
                host_name = CStr(.Item("host_name").ToString)
                data_base = CStr(.Item("data_base").ToString)
                porta = CStr(.Item("porta").ToString)
                usuario = CStr(.Item("usuario").ToString)
                senha = Crypt(.Item("senha"))
                versao = CStr(.Item("versao").ToString)
                site = CStr(.Item("site").ToString)

                If host_name = "" Or data_base = "" Or usuario = "" Or senha = "" Or versao = "" Then
                    erro = "Parâmetros de configuração inválido!"
                Else
                    erro = ConectaInternet(host_name, usuario, senha, data_base, porta)
                    If erro = "" Then
                        Consulta1()
                    End If

                End If
            End With
        Else
            erro = "Configurar conexão com o banco de dados web"
        End If
        Consultar1 = erro
    End Function

    ''' <summary>
    ''' Copies every issued invoice from the MySQL notas_emitidas table, joined to cadfiscal on the
    ''' provider's CPF/CNPJ, into the local nfs_nota table through GravarNota, with one insert per
    ''' row.
    ''' </summary>
    Public Sub Consulta()
        Dim dsMasterCursosAv2 As New DataSet
        Dim sqlMaster As String
        Dim local As String = ""
        Dim alunoRA As Double = 0
        sqlMaster = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime,nota.INSCREST,nota.INSCRMUNICIPAL,nota.ENDERECO,nota.NUMERO FROM notas_emitidas as nota,cadfiscal WHERE nota.cpfcnpj = cadfiscal.cpfcnpj order by nota.cpfcnpj,nota.numerocontrole,nota.codigonf"

        ' conn_internet is opened here before Fill, so Fill leaves it open and it stays open for
        ' the whole loop until the Close at the end.
        Dim cmdMaster As New MySqlCommand(sqlMaster, conn_internet)
        conn_internet.Open()
        ' The 240-second timeout gives the full-table query time to finish on the remote server.
        cmdMaster.CommandTimeout = 240
        Dim daMaster As New MySqlDataAdapter(cmdMaster)
        ' EnforceConstraints is switched off so the loaded rows are not checked against keys or
        ' constraints the adapter may infer from the joined tables.
        dsMasterCursosAv2.EnforceConstraints = False

        daMaster.Fill(dsMasterCursosAv2)
        Dim pnfNota As Integer = 0
        Dim pdtaEmissaoNota As Date
        Dim pvlrNota As Decimal = 0
        Dim pCPFCNPJ As String = ""
        Dim ptomador As String = ""
        Dim ptomadorInscricaoMunicipal As String = ""
        Dim ptomadorInscricaoEstadual As String = ""
        Dim ptomadorEndereco As String = ""
        Dim ptomadorEnderecoNumero As String = ""
        Dim pprestadorcpfcnpj As String = ""

        For Each row As DataRow In dsMasterCursosAv2.Tables(0).Rows
            pCPFCNPJ = row("cpfcnpjdest").ToString
            pnfNota = CInt(row("codigonf").ToString)
            ' A missing emission date becomes Nothing, which for a Date is Date.MinValue.
            ' GravarNota turns that value back into a database NULL.
            If Not IsDBNull(row("dataemissao")) Then pdtaEmissaoNota = CDate(row("dataemissao").ToString()) Else pdtaEmissaoNota = Nothing
            If Not IsDBNull(row("valordocumento")) Then
                pvlrNota = CDec(row("valordocumento").ToString)
            Else
                pvlrNota = 0
            End If
            ptomador = row("razaosocial").ToString
            ptomadorInscricaoMunicipal = row("INSCRMUNICIPAL").ToString
            ptomadorInscricaoEstadual = row("INSCREST").ToString
            ptomadorEndereco = row("ENDERECO").ToString
            ptomadorEnderecoNumero = row("NUMERO").ToString
            pprestadorcpfcnpj = row("cpfcnpj").ToString
            ' Cancelled invoices are still written but with a value of zero, e.g. a 500.00 invoice
            ' that has a datacancelamento is stored as 0.
            If Not IsDBNull(row("datacancelamento")) Then
                pvlrNota = 0
            End If
            ' Argument order matters: the destination CPF/CNPJ goes in as the tomador and the
            ' row's own cpfcnpj goes in as the prestador.
            GravarNota(pnfNota, pdtaEmissaoNota, pprestadorcpfcnpj, pvlrNota, pCPFCNPJ, ptomador, ptomadorInscricaoMunicipal, ptomadorInscricaoEstadual, ptomadorEndereco, ptomadorEnderecoNumero)
            lblconversao.Text = CStr(pnfNota)
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next

        ' The message appears before conn_internet is closed, so the remote connection stays open
        ' until the user dismisses it.
        MsgBox("final da operação")
        conn_internet.Close()
        cmdMaster.Dispose()

    End Sub

    ''' <summary>
    ''' Runs the same query, field mapping and GravarNota inserts as Consulta. This is the path
    ''' taken by Button6 through Consultar1.
    ''' </summary>
    Public Sub Consulta1()
        Dim dsMasterCursosAv2 As New DataSet
        Dim sqlMaster As String
        Dim local As String = ""
        Dim alunoRA As Double = 0
        sqlMaster = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime,nota.INSCREST,nota.INSCRMUNICIPAL,nota.ENDERECO,nota.NUMERO FROM notas_emitidas as nota,cadfiscal WHERE nota.cpfcnpj = cadfiscal.cpfcnpj order by nota.cpfcnpj,nota.numerocontrole,nota.codigonf"

        Dim cmdMaster As New MySqlCommand(sqlMaster, conn_internet)
        conn_internet.Open()
        cmdMaster.CommandTimeout = 240
        Dim daMaster As New MySqlDataAdapter(cmdMaster)
        dsMasterCursosAv2.EnforceConstraints = False

        daMaster.Fill(dsMasterCursosAv2)
        Dim pnfNota As Integer = 0
        Dim pdtaEmissaoNota As Date
        Dim pvlrNota As Decimal = 0
        Dim pCPFCNPJ As String = ""
        Dim ptomador As String = ""
        Dim ptomadorInscricaoMunicipal As String = ""
        Dim ptomadorInscricaoEstadual As String = ""
        Dim ptomadorEndereco As String = ""
        Dim ptomadorEnderecoNumero As String = ""
        Dim pprestadorcpfcnpj As String = ""

        For Each row As DataRow In dsMasterCursosAv2.Tables(0).Rows
            pCPFCNPJ = row("cpfcnpjdest").ToString
            pnfNota = CInt(row("codigonf").ToString)
            If Not IsDBNull(row("dataemissao")) Then pdtaEmissaoNota = CDate(row("dataemissao").ToString()) Else pdtaEmissaoNota = Nothing
            If Not IsDBNull(row("valordocumento")) Then
                pvlrNota = CDec(row("valordocumento").ToString)
            Else
                pvlrNota = 0
            End If
            ptomador = row("razaosocial").ToString
            ptomadorInscricaoMunicipal = row("INSCRMUNICIPAL").ToString
            ptomadorInscricaoEstadual = row("INSCREST").ToString
            ptomadorEndereco = row("ENDERECO").ToString
            ptomadorEnderecoNumero = row("NUMERO").ToString
            pprestadorcpfcnpj = row("cpfcnpj").ToString
            If Not IsDBNull(row("datacancelamento")) Then
                pvlrNota = 0
            End If
            GravarNota(pnfNota, pdtaEmissaoNota, pprestadorcpfcnpj, pvlrNota, pCPFCNPJ, ptomador, ptomadorInscricaoMunicipal, ptomadorInscricaoEstadual, ptomadorEndereco, ptomadorEnderecoNumero)
            lblconversao.Text = CStr(pnfNota)
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next

        MsgBox("final da operação")
        conn_internet.Close()
        cmdMaster.Dispose()

    End Sub

    ''' <summary>
    ''' Inserts one invoice into nfs_nota including the tomador's CEP, city id and UF. NotaUniao
    ''' uses it for the staged _notas rows.
    ''' </summary>
    Public Sub GravarNota1(ByVal NumeroNfs As Integer, _
                            ByVal DataEmissaoNfs As Date, _
                            ByVal PrestadorCpfCnpj As String, _
                            ByVal ValorServicos As Decimal, _
                            ByVal TomadorCpfCnpj As String, _
                            ByVal TomadorRazaoSocial As String, _
                            ByVal TomadorInscricaoMunicipal As String, _
                            ByVal TomadorInscricaoEstadual As String, _
                            ByVal TomadorEndereco As String, _
                            ByVal TomadorEnderecoNumero As String, _
                            ByVal tomadorEnderecoCEP As String, _
                            ByVal tomadorEnderecoCidadeCod As Integer, _
                            ByVal tomadorEnderecoUF As String)

        Dim reg As New SqlClient.SqlCommand("", conn)

        reg.CommandText = "insert into nfs_nota(NumeroNfs,DataEmissaoNfs,PrestadorCpfCnpj,ValorServicos,TomadorCpfCnpj,TomadorRazaoSocial,TomadorInscricaoMunicipal,TomadorInscricaoEstadual,TomadorEndereco,TomadorEnderecoNumero,tomadorEnderecoCEP,tomadorEnderecoCidadeCod,tomadorEnderecoUF) values (@NumeroNfs,@DataEmissaoNfs,@PrestadorCpfCnpj,@ValorServicos,@TomadorCpfCnpj,@TomadorRazaoSocial,@TomadorInscricaoMunicipal,@TomadorInscricaoEstadual,@TomadorEndereco,@TomadorEnderecoNumero,@tomadorEnderecoCEP,@tomadorEnderecoCidadeCod,@tomadorEnderecoUF)"
        reg.Parameters.Add("@NumeroNfs", SqlDbType.Int).Value = NumeroNfs
        ' Date.MinValue marks an unknown date, which callers produce by assigning Nothing to a
        ' Date, and it is stored as NULL. IIf evaluates both branches before choosing one.
        reg.Parameters.Add("@DataEmissaoNfs", SqlDbType.DateTime).Value = IIf(DataEmissaoNfs = Date.MinValue, DBNull.Value, DataEmissaoNfs)
        ' The size given to each VarChar parameter caps what is sent, because SqlClient truncates
        ' longer strings. For example, a 200-character name is stored as its first 150 characters.
        reg.Parameters.Add("@PrestadorCpfCnpj", SqlDbType.VarChar, 14).Value = PrestadorCpfCnpj
        reg.Parameters.Add("@ValorServicos", SqlDbType.Decimal).Value = ValorServicos
        reg.Parameters.Add("@TomadorCpfCnpj", SqlDbType.VarChar, 14).Value = TomadorCpfCnpj
        reg.Parameters.Add("@TomadorRazaoSocial", SqlDbType.VarChar, 150).Value = TomadorRazaoSocial
        reg.Parameters.Add("@TomadorInscricaoMunicipal", SqlDbType.VarChar, 15).Value = TomadorInscricaoMunicipal
        reg.Parameters.Add("@TomadorInscricaoEstadual", SqlDbType.VarChar, 15).Value = TomadorInscricaoEstadual
        reg.Parameters.Add("@TomadorEndereco", SqlDbType.VarChar, 125).Value = TomadorEndereco
        reg.Parameters.Add("@TomadorEnderecoNumero", SqlDbType.VarChar, 10).Value = TomadorEnderecoNumero
        reg.Parameters.Add("@tomadorEnderecoCEP", SqlDbType.VarChar, 9).Value = tomadorEnderecoCEP
        reg.Parameters.Add("@tomadorEnderecoCidadeCod", SqlDbType.Int).Value = tomadorEnderecoCidadeCod
        reg.Parameters.Add("@tomadorEnderecoUF", SqlDbType.VarChar, 2).Value = tomadorEnderecoUF

        ' The state check lets callers run this with conn open or closed. After a successful
        ' insert, conn is left closed.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        reg.ExecuteNonQuery()

        reg = Nothing

        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts one service line into nfs_servicos under the nfs_nota id idnfs. NotaUniaoItens calls
    ''' it only after BuscaIDNFS has found a positive id.
    ''' </summary>
    Public Sub GravarItens(ByVal idnfs As Integer, _
                            ByVal discriminacao As String, _
                            ByVal valorunitario As Decimal, _
                            ByVal quantidade As Integer)

        Dim reg As New SqlClient.SqlCommand("", conn)

        reg.CommandText = "insert into nfs_servicos(idnfs,discriminacao,valorunitario,quantidade) values (@idnfs,@discriminacao,@valorunitario,@quantidade)"
        reg.Parameters.Add("@idnfs", SqlDbType.Int).Value = idnfs
        reg.Parameters.Add("@discriminacao", SqlDbType.VarChar, 2000).Value = discriminacao
        reg.Parameters.Add("@valorunitario", SqlDbType.Decimal).Value = valorunitario
        reg.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        reg.ExecuteNonQuery()

        reg = Nothing

        conn.Close()
    End Sub

    ''' <summary>
    ''' Inserts one invoice into nfs_nota without the CEP, city and UF columns. Consulta, Consulta1
    ''' and ConsultaTomador call it once per remote row, and each call opens and closes conn.
    ''' </summary>
    Public Sub GravarNota(ByVal NumeroNfs As Integer, _
                          ByVal DataEmissaoNfs As Date, _
                          ByVal PrestadorCpfCnpj As String, _
                          ByVal ValorServicos As Decimal, _
                          ByVal TomadorCpfCnpj As String, _
                          ByVal TomadorRazaoSocial As String, _
                          ByVal TomadorInscricaoMunicipal As String, _
                          ByVal TomadorInscricaoEstadual As String, _
                          ByVal TomadorEndereco As String, _
                          ByVal TomadorEnderecoNumero As String)

        Dim reg As New SqlClient.SqlCommand("", conn)

        reg.CommandText = "insert into nfs_nota(NumeroNfs,DataEmissaoNfs,PrestadorCpfCnpj,ValorServicos,TomadorCpfCnpj,TomadorRazaoSocial,TomadorInscricaoMunicipal,TomadorInscricaoEstadual,TomadorEndereco,TomadorEnderecoNumero) values (@NumeroNfs,@DataEmissaoNfs,@PrestadorCpfCnpj,@ValorServicos,@TomadorCpfCnpj,@TomadorRazaoSocial,@TomadorInscricaoMunicipal,@TomadorInscricaoEstadual,@TomadorEndereco,@TomadorEnderecoNumero)"
        reg.Parameters.Add("@NumeroNfs", SqlDbType.Int).Value = NumeroNfs
        ' Uses the same NULL mapping as GravarNota1: Date.MinValue means there is no emission
        ' date.
        reg.Parameters.Add("@DataEmissaoNfs", SqlDbType.DateTime).Value = IIf(DataEmissaoNfs = Date.MinValue, DBNull.Value, DataEmissaoNfs)
        reg.Parameters.Add("@PrestadorCpfCnpj", SqlDbType.VarChar, 14).Value = PrestadorCpfCnpj
        reg.Parameters.Add("@ValorServicos", SqlDbType.Decimal).Value = ValorServicos
        reg.Parameters.Add("@TomadorCpfCnpj", SqlDbType.VarChar, 14).Value = TomadorCpfCnpj
        reg.Parameters.Add("@TomadorRazaoSocial", SqlDbType.VarChar, 150).Value = TomadorRazaoSocial
        reg.Parameters.Add("@TomadorInscricaoMunicipal", SqlDbType.VarChar, 15).Value = TomadorInscricaoMunicipal
        reg.Parameters.Add("@TomadorInscricaoEstadual", SqlDbType.VarChar, 15).Value = TomadorInscricaoEstadual
        reg.Parameters.Add("@TomadorEndereco", SqlDbType.VarChar, 125).Value = TomadorEndereco
        reg.Parameters.Add("@TomadorEnderecoNumero", SqlDbType.VarChar, 10).Value = TomadorEnderecoNumero

        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        reg.ExecuteNonQuery()

        reg = Nothing

        conn.Close()
    End Sub

    ''' <summary>
    ''' Imports invoices whose tomador details come from the remote cliente table, through
    ''' ConTomador and ConsultaTomador.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ConTomador()
    End Sub

    ''' <summary>
    ''' Performs the same configuration lookup and connection as Consultar, wrapped in Try so any
    ''' failure is shown in a message box and returned as the message rather than reaching the click
    ''' handler.
    ''' </summary>
    Public Function ConTomador()
        Dim host_name As String = ""
        Dim usuario As String = ""
        Dim senha As String = ""
        Dim data_base As String = ""
        Dim porta As String = ""
        Dim versao As String
        Dim site As String
        Dim erro As String = ""


        Try
            Dim reg As DataSet = New DataSet

            Dim da As SqlClient.SqlDataAdapter = _
                   New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)

            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"

            da.Fill(reg)

            If reg.Tables(0).Rows.Count > 0 Then
                With reg.Tables(0).Rows(0)
                    host_name = CStr(.Item("host_name").ToString)
                    data_base = CStr(.Item("data_base").ToString)
                    porta = CStr(.Item("porta").ToString)
                    usuario = CStr(.Item("usuario").ToString)
                    senha = Crypt(.Item("senha"))
                    versao = CStr(.Item("versao").ToString)
                    site = CStr(.Item("site").ToString)

                    If host_name = "" Or data_base = "" Or usuario = "" Or senha = "" Or versao = "" Then
                        erro = "Parâmetros de configuração inválido!"
                    Else
                        erro = ConectaInternet(host_name, usuario, senha, data_base, porta)
                        If erro = "" Then
                            ConsultaTomador()
                        End If

                    End If
                End With
            Else
                erro = "Configurar conexão com o banco de dados web"
            End If
            ConTomador = erro

        Catch ex As Exception
            MsgBox(ex.Message & "Erro!", MsgBoxStyle.Critical)
            ConTomador = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Copies remote invoices into nfs_nota like Consulta, but takes the tomador's registrations
    ''' and address from cliente, matched on CPFCNPJDEST. Because of the inner joins, only invoices
    ''' whose client city has a tb_ibge entry are kept.
    ''' </summary>
    Public Sub ConsultaTomador()
        Try

            Dim dstomadores_notas As New DataSet
            ' The fields are held as Object text and converted to GravarNota's Integer, Date and
            ' Decimal parameter types at the call.
            Dim pCPFCNPJ As Object
            Dim pnota As Object
            Dim pdtaEmissaoNota As Object
            Dim pvlrNota As Object
            Dim ptomador As Object
            Dim ptomadorInscricaoMunicipal As Object
            Dim ptomadorInscricaoEstadual As Object
            Dim ptomadorEndereco As Object
            Dim ptomadorEnderecoNumero As Object
            Dim pprestadorcpfcnpj As Object
            Dim local As String = ""
            Dim alunoRA As Double = 0
            ' DISTINCT drops joined rows that are identical in every selected column, so exact
            ' duplicates produced by the joins are written only once.
            Dim sql As String = "SELECT DISTINCT notas_emitidas.CPFCNPJ, notas_emitidas.CPFCNPJDEST, notas_emitidas.codigonf, notas_emitidas.dataemissao, " & _
                  "notas_emitidas.valordocumento, notas_emitidas.datacancelamento, cliente.INSCRMUNICIPAL, " & _
                  "cliente.INSCRESTADUAL AS INSCREST, cliente.ENDERECO, cliente.NUMERO, " & _
                  "cliente.COMPLEMENTO, cliente.BAIRRO, cliente.TELEFONE, cliente.CIDADE, " & _
                  "cliente.UF, cliente.CEP, cliente.EMAIL, tb_ibge.ibge, " & _
                  "cliente.RAZAOSOCIAL FROM cliente INNER JOIN " & _
                  "notas_emitidas ON notas_emitidas.CPFCNPJDEST = cliente.CPFCNPJ INNER JOIN " & _
                  "tb_ibge ON cliente.CIDADE = tb_ibge.cidade " & _
                  "ORDER BY CPFCNPJ"
            Dim cmd As New MySqlCommand(sql, conn_internet)
            Try
                conn_internet.Open()
                Dim da As New MySqlDataAdapter(cmd)
                dstomadores_notas.EnforceConstraints = False
                da.Fill(dstomadores_notas)

                Dim vpnow As String = ""
                Dim myear As String = ""
                For Each row As DataRow In dstomadores_notas.Tables(0).Rows
                    pCPFCNPJ = row("cpfcnpjdest").ToString
                    pnota = row("codigonf").ToString
                    ' A NULL dataemissao or valordocumento arrives as empty text, which cannot be
                    ' converted to Date or Decimal at the GravarNota call. The resulting exception
                    ' is caught below and ends the loop.
                    pdtaEmissaoNota = row("dataemissao").ToString
                    pvlrNota = row("valordocumento").ToString
                    ptomador = row("razaosocial").ToString
                    ptomadorInscricaoMunicipal = row("INSCRMUNICIPAL").ToString
                    ptomadorInscricaoEstadual = row("INSCREST").ToString
                    ptomadorEndereco = row("ENDERECO").ToString
                    ptomadorEnderecoNumero = row("NUMERO").ToString
                    pprestadorcpfcnpj = row("cpfcnpj").ToString
                    ' Cancelled invoices are written with a value of 0, as in Consulta.
                    If Not IsDBNull(row("datacancelamento")) Then
                        pvlrNota = 0
                    End If

                    GravarNota(pnota, pdtaEmissaoNota, pprestadorcpfcnpj, pvlrNota, pCPFCNPJ, ptomador, ptomadorInscricaoMunicipal, ptomadorInscricaoEstadual, ptomadorEndereco, ptomadorEnderecoNumero)

                    My.Application.DoEvents()

                Next
            Catch ex As OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                ' Any other failure shows its message and leaves the loop, so rows after the
                ' failing one are not written, while rows already inserted stay in nfs_nota.
                MsgBox(ex.Message)
            Finally
                ' Closes the remote connection and disposes the command whether the loop finished
                ' or failed.
                conn_internet.Close()
                cmd.Dispose()
            End Try
        Catch ex As Exception
            ' Exceptions reaching this outer handler, including the one thrown from the
            ' OleDbException branch, are discarded without any message.
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers service item codes in tb_itens_prestador to a four-digit form and copies each
    ''' item's rate into web_tb_servico for the current exercise WkExercicio.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim qtde As Integer = 0
        ' The count stops the run when web_tb_servico has no rows for the exercise. Rows with
        ' subitemlista 9999 are not counted, so a table holding only those rows also stops it.
        cmd.CommandText = "Select count(*) from web_tb_servico where exercicio = @exercicio and subitemlista <> 9999"
        cmd.Parameters.AddWithValue("@exercicio", WkExercicio)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        qtde = cmd.ExecuteScalar
        conn.Close()

        If qtde = 0 Then
            MsgBox("Favor Gerar web_tb_servico para o exercicio de " & WkExercicio & " na abertura de exercício")

            Exit Sub
        Else
            Dim paliquota As Decimal = 0
            Dim pitem As String = ""
            Dim dsitens As New DataSet
            ' Items without a rate are excluded. The loop runs once per distinct item/rate pair,
            ' so an item listed with two rates is processed twice, and the later pass sets the
            ' final rate.
            Dim dataadapter2 As New SqlClient.SqlDataAdapter("Select distinct item,aliquota from tb_itens_prestador where not aliquota is null and ( not cpfcnpj is null or cpfcnpj <> '')", conn)
            dataadapter2.Fill(dsitens)
            For Each row As DataRow In dsitens.Tables(0).Rows
                If Not IsDBNull(row("aliquota")) Then
                    paliquota = CDec(row("aliquota").ToString)
                Else
                    paliquota = 0
                End If
                pitem = row("item").ToString
                ' Normalises the item code to four digits. With a dot, the dot is removed and a
                ' three-digit result gets a leading zero ("1.05" → "0105", "14.01" → "1401").
                ' Without a dot, one or two digits get "01" appended ("7" → "0701", "14" → "1401")
                ' and three digits get a leading zero ("105" → "0105"). Other lengths pass through
                ' unchanged.
                If pitem.Contains(".") Then
                    pitem = Replace(pitem, ".", "")
                    If Len(pitem) = 3 Then
                        pitem = "0" & pitem
                    End If
                Else
                    If Len(pitem) = 1 Then
                        pitem = "0" & pitem & "01"
                    Else
                        If Len(pitem) = 2 Then
                            pitem = pitem & "01"
                        End If
                        If Len(pitem) = 3 Then
                            pitem = "0" & pitem
                        End If
                    End If
                End If
                Dim reg As New SqlClient.SqlCommand("", conn)

                ' Every row still holding the old code gets the new code and this rate. The old
                ' code is read from row("item"), which the normalisation above did not modify.
                reg.CommandText = "update tb_itens_prestador set item = @item,aliquota=@aliquota where item=@itemvelho"

                reg.Parameters.Add("@item", SqlDbType.VarChar).Value = pitem
                reg.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = paliquota
                reg.Parameters.Add("@itemvelho", SqlDbType.VarChar).Value = row("item").ToString
                ' This Open has no state check and relies on conn being closed after the count
                ' query and at the end of each previous iteration.
                conn.Open()
                reg.ExecuteNonQuery()

                reg = Nothing

                conn.Close()

                '-------------------------------------------------------------------------------------------------------------

                Dim reg11 As New SqlClient.SqlCommand("", conn)

                ' The rate goes to web_tb_servico by the normalised code, so both tables use the
                ' four-digit form; only rows of the current exercise are changed.
                reg11.CommandText = "update web_tb_servico set aliquota=@aliquota where subitemlista=@subitemlista and exercicio = @exercicio"
                reg11.Parameters.Add("@subitemlista", SqlDbType.VarChar).Value = pitem
                reg11.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = paliquota
                reg11.Parameters.AddWithValue("@exercicio", WkExercicio)

                conn.Open()
                reg11.ExecuteNonQuery()

                reg11 = Nothing

                conn.Close()
                lblconversao.Text = pitem
                lblconversao.Refresh()
                My.Application.DoEvents()
            Next
            MsgBox("final da operacao!")
        End If

    End Sub

    ''' <summary>
    ''' Loads staged invoices. Run it before Button5, whose items need the nfs_nota ids that this
    ''' step creates.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        NotaUniao()

    End Sub

    ''' <summary>
    ''' Reads active staged invoices from _notas, resolves the tomador's state and city ids, and
    ''' inserts each invoice into nfs_nota through GravarNota1.
    ''' </summary>
    Public Sub NotaUniao()
        Dim tabela As New DataSet
        Dim sql As String = ""
        Dim cpfcnpj As String = ""
        Dim senha As String = ""
        Dim contribuinte As Double = 0
        Dim nota As Integer = 0
        Dim dtaServico As Date
        Dim valor As Decimal = 0
        Dim razaosocial As String = ""
        Dim tomador As String = ""
        Dim tomadorinscricaomunicipal As String = ""
        Dim tomadorinscricaoestadual As String = ""
        Dim tomadorcep As String = ""
        Dim tomadoruf As String = ""
        Dim tomadorrua As String = ""
        Dim tomadornumero As String = ""
        Dim tomadorcpfcnpj As String = ""
        Dim cidadetomador As Integer = 0
        Dim estadotomador As String = ""
        Dim ufibge As String = ""
        Dim estadoid As Integer = 0
        Dim cidadeibge As String = ""
        Dim ptamanhoValor As Integer = 0
        Dim pCPFCNPJPrestador As String = ""
        Dim pcontribuinte As Integer = 0
        Dim pitem As String = ""
        Dim pquantidade As Integer = 0

        sql = "select * from _notas where ativo='1' order by CodigoContribuinte,Numero"
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(tabela)

        For Each row As DataRow In tabela.Tables(0).Rows
            tomadorcpfcnpj = row("tomadorcpfcnpj").ToString
            nota = CInt(row("numero").ToString)
            If Not IsDBNull(row("dtaServico")) Then dtaServico = CDate(row("dtaServico").ToString()) Else dtaServico = Nothing
            ' Values with a comma are cut to two decimal places before conversion. For "150,4567"
            ' the comma is at position 4, so Mid gives "150," plus "45", and CDec parses "150,45"
            ' with the current culture. Values without a comma are parsed as they are.
            If Not IsDBNull(row("valor")) AndAlso row("valor").ToString <> "" Then
                ptamanhoValor = InStr(row("valor"), ",")
                If ptamanhoValor = 0 Then
                    valor = CDec(row("valor").ToString)
                Else
                    valor = CDec((Mid(row("valor").ToString, 1, ptamanhoValor) + Mid(row("valor").ToString, ptamanhoValor + 1, 2)))
                End If
            Else
                valor = 0
            End If


            tomador = row("tomador").ToString
            tomadorinscricaomunicipal = row("tomadorinscricaomunicipal").ToString
            tomadorinscricaoestadual = row("tomadorinscricaoestadual").ToString
            tomadorcep = row("tomadorcep").ToString
            tomadorrua = row("TomadorRua").ToString
            tomadornumero = row("TomadorNumero").ToString
            pCPFCNPJPrestador = row("cpfcnpj").ToString
            tomadoruf = row("estadotomador").ToString
            ufibge = row("estadotomador").ToString
            ' The state abbreviation from estadotomador is looked up in tb_estados. An unknown
            ' abbreviation gives 0, and the city is then searched under state 0.
            estadoid = CInt(BuscaIDEstado(ufibge))
            cidadeibge = row("cidadeTomador").ToString
            ' Accents are stripped before the city lookup, so CidNome is compared with the
            ' unaccented form; for example, "São Paulo" is searched as "Sao Paulo".
            cidadeibge = RemoveAcentos(cidadeibge)
            ' A city that is not matched is stored with city id 0.
            cidadetomador = CInt(BuscaIDCidade(estadoid, cidadeibge))

            GravarNota1(nota, dtaServico, pCPFCNPJPrestador, valor, tomadorcpfcnpj, tomador, tomadorinscricaomunicipal, tomadorinscricaoestadual, tomadorrua, tomadornumero, tomadorcep, cidadetomador, tomadoruf)

            lblconversao.Text = CStr(nota)
            lblconversao.Refresh()

            My.Application.DoEvents()

        Next

        MsgBox("final da operação")
    End Sub

    ''' <summary>
    ''' Reads staged service lines from _itens and attaches each one to its invoice in nfs_nota,
    ''' found by provider CPF/CNPJ and invoice number.
    ''' </summary>
    Public Sub NotaUniaoItens()
        Dim tabela As New DataSet
        Dim sql As String = ""
        Dim cpfcnpj As String = ""
        Dim senha As String = ""
        Dim contribuinte As Double = 0
        Dim nota As Integer = 0
        Dim dtaServico As Date
        Dim valor As Decimal = 0
        Dim razaosocial As String = ""
        Dim tomador As String = ""
        Dim tomadorinscricaomunicipal As String = ""
        Dim tomadorinscricaoestadual As String = ""
        Dim tomadorcep As String = ""
        Dim tomadoruf As String = ""
        Dim tomadorrua As String = ""
        Dim tomadornumero As String = ""
        Dim tomadorcpfcnpj As String = ""
        Dim cidadetomador As Integer = 0
        Dim estadotomador As String = ""
        Dim ufibge As String = ""
        Dim estadoid As Integer = 0
        Dim cidadeibge As String = ""
        Dim ptamanhoValor As Integer = 0
        Dim pCPFCNPJPrestador As String = ""
        Dim pcontribuinte As Integer = 0
        Dim pitem As String = ""
        Dim pquantidade As Integer = 0
        Dim pdiscriminacao As String = ""
        Dim pIdnfs As Integer = 0

        sql = "select cpfcnpj,numero,descricao,valor,quantidade from _itens order by cpfcnpj,numero"
        Dim da As New SqlClient.SqlDataAdapter(sql, conn)
        da.Fill(tabela)

        For Each row As DataRow In tabela.Tables(0).Rows
            nota = CInt(row("numero").ToString)
            ' Applies the same two-decimal truncation of comma values as NotaUniao.
            If Not IsDBNull(row("valor")) AndAlso row("valor").ToString <> "" Then
                ptamanhoValor = InStr(row("valor"), ",")
                If ptamanhoValor = 0 Then
                    valor = CDec(row("valor").ToString)
                Else
                    valor = CDec((Mid(row("valor").ToString, 1, ptamanhoValor) + Mid(row("valor").ToString, ptamanhoValor + 1, 2)))
                End If
            Else
                valor = 0
            End If
            pCPFCNPJPrestador = row("cpfcnpj").ToString
            pquantidade = CInt(row("quantidade").ToString)
            pdiscriminacao = row("descricao").ToString
            ' A line whose invoice is missing gets id 0 and is skipped without any message, so
            ' NotaUniao must have loaded the invoices first.
            pIdnfs = CInt(BuscaIDNFS(pCPFCNPJPrestador, nota))
            If pIdnfs > 0 Then
                GravarItens(pIdnfs, pdiscriminacao, valor, pquantidade)
            End If

            lblconversao.Text = CStr(nota)
            lblconversao.Refresh()

            My.Application.DoEvents()

        Next

        MsgBox("final da operação")
    End Sub

    ''' <summary>
    ''' Replaces each character of the first string with the character at the same position in the
    ''' second; both strings have the same length, so each index maps one character to one, e.g. "Ç"
    ''' becomes "C".
    ''' </summary>
    Public Function RemoveAcentos(ByVal texto As String) As String

        Dim strComAcento As String = "ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿº"

        Dim strSemAcento As String = "SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy "

        For i As Integer = 0 To strComAcento.Length - 1

            ' Replace runs over the whole text once per mapped character, so the cost grows with
            ' the text length times the size of the table.
            texto = Replace(texto, strComAcento.Chars(i), strSemAcento.Chars(i))

        Next

        Return texto

    End Function

    ''' <summary>
    ''' Returns the nfs_nota id for a provider and invoice number, or 0 when there is no row, the id
    ''' is NULL or the query fails. With several matches only the first row's id is used. The result
    ''' is an untyped Object, hence the CInt at the caller.
    ''' </summary>
    Public Function BuscaIDNFS(ByVal cpfcnpj As String, ByVal nota As Integer)
        Try
            Dim valor As Integer = 0
            Dim reg As DataSet = New DataSet

            Dim da As SqlClient.SqlDataAdapter = _
                New SqlClient.SqlDataAdapter("Select id from nfs_nota where numeronfs = @nota and prestadorcpfcnpj=@prestadorcpfcnpj", conn)
            da.SelectCommand.Parameters.Add("@nota", SqlDbType.Int).Value = nota
            da.SelectCommand.Parameters.Add("@prestadorcpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            da.Fill(reg)

            ' Rows(0) throws when nothing matched, and the Catch turns that into 0.
            With reg.Tables(0).Rows(0)
                If Not IsDBNull(.Item("id")) Then
                    valor = CInt(.Item("id").ToString)
                End If
            End With
            BuscaIDNFS = valor

        Catch ex As Exception
            BuscaIDNFS = 0
        End Try
    End Function

    ''' <summary>
    ''' Maps a state abbreviation to its tb_estados id, returning 0 when nothing matches or the
    ''' lookup fails; only the first matching row is used.
    ''' </summary>
    Public Function BuscaIDEstado(ByVal uf As String)
        Try
            Dim valor As Integer = 0
            Dim reg As DataSet = New DataSet

            Dim da As SqlClient.SqlDataAdapter = _
                New SqlClient.SqlDataAdapter("Select estadoID from tb_estados where estadosigla = @uf", conn)
            da.SelectCommand.Parameters.Add("@uf", SqlDbType.VarChar).Value = uf
            da.Fill(reg)

            With reg.Tables(0).Rows(0)
                If Not IsDBNull(.Item("estadoID")) Then
                    valor = CInt(.Item("estadoID").ToString)
                End If
            End With
            BuscaIDEstado = valor

        Catch ex As Exception
            BuscaIDEstado = 0
        End Try
    End Function

    ''' <summary>
    ''' Maps a state id and a city name to the tb_cidades id, returning 0 when nothing matches or
    ''' the lookup fails. The name is compared as given, so callers pass it through RemoveAcentos
    ''' first.
    ''' </summary>
    Public Function BuscaIDCidade(ByVal uf As Integer, ByVal cidade As String)
        Try
            Dim valor As Integer = 0
            Dim reg As DataSet = New DataSet

            Dim da As SqlClient.SqlDataAdapter = _
                New SqlClient.SqlDataAdapter("Select cidadeID from tb_cidades where EstadoID = @uf and CidNome=@cidade", conn)
            da.SelectCommand.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            da.SelectCommand.Parameters.Add("@cidade", SqlDbType.VarChar).Value = cidade
            da.Fill(reg)

            With reg.Tables(0).Rows(0)
                If Not IsDBNull(.Item("CidadeID")) Then
                    valor = CInt(.Item("CidadeID").ToString)
                End If
            End With
            BuscaIDCidade = valor

        Catch ex As Exception
            BuscaIDCidade = 0
        End Try
    End Function

    ''' <summary>
    ''' Attaches staged items and needs the invoices created by Button4 to exist.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        NotaUniaoItens()
    End Sub

    ''' <summary>
    ''' Runs the same invoice import as Button1, through Consultar1 and Consulta1.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Consultar1()
    End Sub
End Class
