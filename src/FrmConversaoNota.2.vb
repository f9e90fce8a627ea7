' A Windows form whose buttons each run a separate one-off data conversion. All writes go to the
' SQL Server database behind the shared `conn`. Some buttons first load the "notaeletronica"
' settings from `tb_configuracao_web` and call `ConectaInternet`, then read issued notes from
' MySQL through `conn_internet` and write each one to `nfs_nota` through `GravarNota`. Other
' buttons read local staging tables (`_notas`, `_itens`) into `nfs_nota` and `nfs_servicos`, or
' normalize service item codes and rates. `NotaUniaoItens` finds each item's parent through
' `BuscaIDNFS`, so `NotaUniao` must run first. Every write opens `conn`, executes one command and
' closes it again, and each loop refreshes `lblconversao` and calls `DoEvents` once per row.
Imports System.Data.OleDb
Imports Stimulsoft.Report
Imports System.Data.SqlClient
Imports System.Data
Imports MySql.Data.MySqlClient
Public Class FrmConversaoNota

    ''' <summary>
    ''' For every fiscal registration flagged for electronic invoicing, sets an initial web
    ''' password, logs it, and grants the invoicing rights in `web_tb_DireitosAcesso`. It reads from
    ''' `conn` and writes back through the same connection one row at a time.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        Dim data As New DataSet
        Dim sql As String = ""
        Dim cpf As String = ""
        Dim scpf As String = ""
        Dim senha As String = ""
        Dim cod_contribuinte As Double = 0
        ' Rows with a null `cpfcnpj` are excluded here, so the `CStr` below never receives
        ' `DBNull`. An empty `cpfcnpj` can still come through and is skipped by the check that
        ' follows.
        sql = "SELECT dbo.tb_cadastro_fiscal.cadastro, dbo.tb_cadastro_fiscal.contribuinte, dbo.tb_contribuinte.nome, dbo.tb_cadastro_fiscal.cpfcnpj, dbo.tb_cadastro_fiscal.notaeletronica FROM dbo.tb_cadastro_fiscal INNER JOIN dbo.tb_contribuinte ON dbo.tb_cadastro_fiscal.contribuinte = dbo.tb_contribuinte.codigo WHERE dbo.tb_cadastro_fiscal.notaeletronica = 'Sim' and not dbo.tb_cadastro_fiscal.cpfcnpj is null order by cadastro"
        Dim da As New SqlDataAdapter(sql, conn)
        da.Fill(data)
        For Each row As DataRow In data.Tables(0).Rows
            scpf = CStr(row("cpfcnpj"))
            ' Rows with an empty document number are skipped entirely: no password, no log row, no
            ' rights. Only the progress `DoEvents` still runs for them.
            If scpf <> "" Then
                ' The initial password is the first four characters of the document number. For
                ' example, "12345678000199" gives "1234", and a value shorter than four characters
                ' is used whole.
                cpf = Mid(CStr(row("cpfcnpj")), 1, 4)
                cod_contribuinte = CDbl(row("contribuinte"))
                Dim cmdUPD As New SqlClient.SqlCommand("", conn)
                ' The `senha` condition in the WHERE clause means an existing non-empty password
                ' is never overwritten. Running the conversion twice leaves passwords already set
                ' untouched, but `tipo_contribuinte` is only changed on those same rows.
                cmdUPD.CommandText = "update tb_contribuinte set senha = @senha,tipo_contribuinte=@tipo_contribuinte where codigo=@codigo and (senha is null or senha='')"
                cmdUPD.Parameters.Add("@senha", SqlDbType.VarChar).Value = cpf
                cmdUPD.Parameters.Add("@tipo_contribuinte", SqlDbType.VarChar).Value = "Tomador"
                cmdUPD.Parameters.Add("@codigo", SqlDbType.Int).Value = cod_contribuinte
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmdUPD.ExecuteNonQuery()
                cmdUPD = Nothing
                conn.Close()
                ' The log row is inserted for every non-empty document, even when the update above
                ' matched no row because a password already existed.
                Dim cmdINS As New SqlClient.SqlCommand("", conn)
                cmdINS.CommandText = "insert into web_tb_contribuinte_log(contribuinte,senha,ip,data) values (@contribuinte,@senha,@ip,@data)"
                cmdINS.Parameters.Add("@contribuinte", SqlDbType.Int).Value = cod_contribuinte
                cmdINS.Parameters.Add("@senha", SqlDbType.VarChar, 20).Value = cpf
                ' The `ip` column holds a fixed marker text, so log rows written by this
                ' conversion can be told apart from other entries.
                cmdINS.Parameters.Add("@ip", SqlDbType.VarChar, 50).Value = "conversão bw"
                cmdINS.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cmdINS.ExecuteNonQuery()
                cmdINS = Nothing
                conn.Close()
                Dim strsqlINS As String = ""
                Dim cmd As SqlCommand = New SqlCommand("", conn)
                Dim cont As Integer = 0
                ' Counts existing rights rows for the full, untruncated document number to decide
                ' between update and insert. A repeated run therefore updates instead of inserting
                ' a duplicate.
                cmd.CommandText = "Select count(*) from web_tb_DireitosAcesso where cpfcnpj = @cpfcnpj"
                cmd.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = scpf
                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                cont = cmd.ExecuteScalar
                conn.Close()
                'W esc, NF, num
                If cont > 0 Then
                    ' An existing rights row only has its `escrituracao` and `NotaFiscal` flags
                    ' set to 1. Its other flags are left as they were.
                    strsqlINS = "update web_tb_DireitosAcesso set escrituracao = 1,NotaFiscal=1 where cpfcnpj=@wcpfcnpj"
                Else
                    ' A new rights row gets `ITBI`=0, `Escrituracao`=1,
                    ' `EscrituracaoFinanceira`=0, `NotaFiscal`=1 and `Web`=0, with the logged-in
                    ' user (`WkCodUsuario`) recorded as the authorizer.
                    strsqlINS = "insert into web_tb_DireitosAcesso(CPFCNPJ,IDUsuarioAutorizador,ITBI,Escrituracao,EscrituracaoFinanceira,NotaFiscal,Web) values (@wcpfcnpj,@usuario,0,1,0,1,0)"
                End If
                Dim cmdXB As New SqlClient.SqlCommand("", conn)
                cmdXB.CommandText = strsqlINS
                cmdXB.Parameters.Add("@wcpfcnpj", SqlDbType.VarChar, 14).Value = scpf
                ' Both parameters are always added, although `@usuario` appears only in the insert
                ' text.
                cmdXB.Parameters.AddWithValue("@usuario", WkCodUsuario)
                ' `conn` was closed right after the count query, so it is opened here without the
                ' state check used for the earlier commands.
                conn.Open()
                cmdXB.ExecuteNonQuery()
                cmdXB = Nothing
                conn.Close()
                ' Shows the taxpayer code being processed. `Refresh` forces the repaint while the
                ' loop is still running.
                lblconversao.Text = cod_contribuinte
                lblconversao.Refresh()
            End If
            ' Runs once per row, including skipped ones, so the form keeps processing window
            ' messages during the long loop.
            My.Application.DoEvents()
        Next
        MsgBox("Conversão Gerada com Sucesso!", MsgBoxStyle.Information)
        lblconversao.Text = "Concluido!"
        lblconversao.Refresh()
    End Sub

    ''' <summary>
    ''' The text returned by `Consultar` is discarded, so a configuration or connection message is
    ''' not shown to the user from this button.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Consultar()
    End Sub
    ''' <summary>
    ''' Loads the "notaeletronica" web database settings and, if they are complete and
    ''' `ConectaInternet` returns an empty string, runs `Consulta`. Returns that empty string on
    ''' success, or else a message describing the failure.
    ''' </summary>
    Function Consultar()
        Dim scripthost As Object
        'define as variáveis
        Dim Wnomehost As String = ""
        Dim Wnomeuser As String = ""
        Dim Wnomesenha As String = ""
        Dim Wnomebd As String = ""
        Dim Wporta As String = ""
        Dim Wscript As String
        Dim parametrizacao As String = ""

        'variavel que recebe o dataset
        Dim ds As New DataSet
        ' Only the first matching configuration row is used. Any further rows with the same `nome`
        ' are ignored.
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            'objeto recebe os dados retornados da consulta da base local
            Dim row As DataRow = ds.Tables(0).Rows(0)
            'preenche as variáveis com os dados de configuração previamente cadastrados no banco de dados
            Wnomehost = row("host_name").ToString  'preenche nome do host
            Wnomebd = row("data_base").ToString  'preenche nome da base de dados no servidor
            Wporta = row("porta").ToString   'preenche porta de acesso ao banco de dados
            Wnomeuser = row("usuario").ToString  'preenche o usuário
            ' The stored password goes through `Crypt` before use. Only its result, not the raw
            ' column, is passed to `ConectaInternet`.
            Wnomesenha = Crypt(row("senha"))  'preenche a senha de acesso
            'preenche a versão do programa
            Wscript = row("versao").ToString
            scripthost = row("site").ToString
            ' Host, database, user, password and version must all be non-blank. The port is not
            ' checked, so an empty `porta` still reaches `ConectaInternet`.
            If Wnomehost = "" Or Wnomebd = "" Or Wnomeuser = "" Or Wnomesenha = "" Or Wscript = "" Then
                'verifica se os dados de login estão cadastrados em branco
                parametrizacao = "Parâmetros de configuração inválido!"
            Else
                'chama a função passando parametros e tenta conectar
                parametrizacao = ConectaInternet(Wnomehost, Wnomeuser, Wnomesenha, Wnomebd, Wporta)
                'caso seja possível conectar
                If parametrizacao = "" Then
                    ' The import runs only when `ConectaInternet` returned an empty string. Any
                    ' other returned text is passed back to the caller as the result.
                    Consulta()
                End If
            End If
        Else
            ' No configuration row at all yields this message, and no connection is attempted.
            parametrizacao = "Configurar conexão com o banco de dados web"
        End If
        Return parametrizacao
    End Function
    ''' <summary>
    ''' Same settings load and checks as `Consultar`, but on success it runs `Consulta1` instead of
    ''' `Consulta`.
    ''' </summary>
    Function Consultar1()
        Dim scripthost As Object
        'define as variáveis
        Dim Wnomehost As String = ""
        Dim Wnomeuser As String = ""
        Dim Wnomesenha As String = ""
        Dim Wnomebd As String = ""
        Dim Wporta As String = ""
        Dim Wscript As String
        Dim parametrizacao As String = ""

        'variavel que recebe o dataset
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
        da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
        da.Fill(ds)
        If ds.Tables(0).Rows.Count > 0 Then
            'objeto recebe os dados retornados da consulta da base local
            Dim row As DataRow = ds.Tables(0).Rows(0)
            'preenche as variáveis com os dados de configuração previamente cadastrados no banco de dados
            Wnomehost = row("host_name").ToString  'preenche nome do host
            Wnomebd = row("data_base").ToString  'preenche nome da base de dados no servidor
            Wporta = row("porta").ToString   'preenche porta de acesso ao banco de dados
            Wnomeuser = row("usuario").ToString  'preenche o usuário
            Wnomesenha = Crypt(row("senha"))  'preenche a senha de acesso
            'preenche a versão do programa
            Wscript = row("versao").ToString
            scripthost = row("site").ToString
            If Wnomehost = "" Or Wnomebd = "" Or Wnomeuser = "" Or Wnomesenha = "" Or Wscript = "" Then
                'verifica se os dados de login estão cadastrados em branco
                parametrizacao = "Parâmetros de configuração inválido!"
            Else
                'chama a função passando parametros e tenta conectar
                parametrizacao = ConectaInternet(Wnomehost, Wnomeuser, Wnomesenha, Wnomebd, Wporta)
                'caso seja possível conectar
                If parametrizacao = "" Then
                    Consulta1()
                End If
            End If
        Else
            parametrizacao = "Configurar conexão com o banco de dados web"
        End If
        Return parametrizacao
    End Function

    ''' <summary>
    ''' Copies every issued note from the MySQL source into `nfs_nota` through `GravarNota`. It
    ''' expects `conn_internet` to be closed on entry, because it opens it.
    ''' </summary>
    Sub Consulta()
        Dim data As New DataSet
        Dim sql As String
        Dim Wcidade As String = ""
        Dim Exc As Double = 0
        ' The join with `cadfiscal` keeps only notes whose issuer document exists there. Ordering
        ' by issuer, control number and note code makes the insert order repeatable between runs.
        sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime,nota.INSCREST,nota.INSCRMUNICIPAL,nota.ENDERECO,nota.NUMERO FROM notas_emitidas as nota,cadfiscal WHERE nota.cpfcnpj = cadfiscal.cpfcnpj order by nota.cpfcnpj,nota.numerocontrole,nota.codigonf"

        Dim cmd As MySqlCommand = New MySqlCommand(sql, conn_internet)
        ' The open happens before the Try block, so a failed open skips the Finally and leaves
        ' `cmd` undisposed.
        conn_internet.Open()
        Try

        ' Allows the full source query up to 240 seconds before it times out.
        cmd.CommandTimeout = 240
        Dim da As New MySqlDataAdapter(cmd)
        ' Turning constraints off lets `Fill` load the whole result without constraint checks
        ' failing the load.
        data.EnforceConstraints = False
        da.Fill(data)
        Dim nota As Integer
        Dim data_emissao As Date
        Dim valor As Decimal
        valor = 0
        Dim tom_cpfcnpj As String = ""
        Dim razao As String = ""
        Dim inscricao_municipal As String = ""
        Dim inscricao_estadual As String = ""
        Dim logradouro As String = ""
        Dim numero As String = ""
        Dim cpfcnpj As String = ""
        nota = 0
        For Each row As DataRow In data.Tables(0).Rows
            tom_cpfcnpj = row("cpfcnpjdest").ToString
            ' The note code must be numeric. A non-numeric value makes `CInt` throw, and the loop
            ' stops while Finally still closes the connection.
            nota = CInt(row("codigonf").ToString)
            If Not IsDBNull(row("dataemissao")) Then
                data_emissao = CDate(row("dataemissao").ToString)
            Else
                ' Assigning `Nothing` to a `Date` gives `Date.MinValue`, which `GravarNota` turns
                ' into a database NULL for the emission date.
                data_emissao = Nothing
            End If
            If Not IsDBNull(row("valordocumento")) Then
                ' The value is converted through its string form with `CDec`, so the decimal
                ' separator follows the current culture.
                valor = CDec(row("valordocumento").ToString)
            Else
                valor = 0
            End If
            razao = row("razaosocial").ToString
            inscricao_municipal = row("INSCRMUNICIPAL").ToString
            inscricao_estadual = row("INSCREST").ToString
            logradouro = row("ENDERECO").ToString
            numero = row("NUMERO").ToString
            cpfcnpj = row("cpfcnpj").ToString
            ' A cancelled note is still imported, but with value 0. For example, `valordocumento`
            ' 150.00 with any `datacancelamento` set is written with `ValorServicos` 0.
            If Not IsDBNull(row("datacancelamento")) Then
                valor = 0
            End If
            ' Each source row produces one insert. Running the import twice writes each note
            ' twice, since no existing row is checked.
            GravarNota(nota, data_emissao, cpfcnpj, valor, tom_cpfcnpj, razao, inscricao_municipal, inscricao_estadual, logradouro, numero)
            lblconversao.Text = nota
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next
        MsgBox("final da operação", MsgBoxStyle.OkOnly)
        Finally
        conn_internet.Close()
        cmd.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same query, field mapping and cancellation rule as `Consulta`, started from `Consultar1`. It
    ''' also opens and closes `conn_internet` itself.
    ''' </summary>
    Sub Consulta1()
        Dim data As New DataSet
        Dim sql As String
        Dim Wcidade As String = ""
        Dim Exc As Double = 0
        sql = "SELECT nota.numerocontrole,nota.codigonf,nota.cpfcnpj,nota.dataemissao,nota.datacancelamento,nota.datacancelamento,nota.statusnf,nota.razaosocial,nota.cpfcnpjdest,nota.email,nota.endereco,nota.numero,nota.bairro,nota.cidade,nota.estado,nota.telefone,nota.valordocumento,nota.valorissqn,nota.valorretido,nota.valorrecolher,cadfiscal.regime,nota.INSCREST,nota.INSCRMUNICIPAL,nota.ENDERECO,nota.NUMERO FROM notas_emitidas as nota,cadfiscal WHERE nota.cpfcnpj = cadfiscal.cpfcnpj order by nota.cpfcnpj,nota.numerocontrole,nota.codigonf"

        Dim cmd As MySqlCommand = New MySqlCommand(sql, conn_internet)
        conn_internet.Open()

        cmd.CommandTimeout = 240
        Dim da As New MySqlDataAdapter(cmd)
        data.EnforceConstraints = False
        da.Fill(data)
        Dim nota As Integer
        Dim data_emissao As Date
        Dim valor As Decimal
        valor = 0
        Dim tom_cpfcnpj As String = ""
        Dim razao As String = ""
        Dim inscricao_municipal As String = ""
        Dim inscricao_estadual As String = ""
        Dim logradouro As String = ""
        Dim numero As String = ""
        Dim cpfcnpj As String = ""
        nota = 0
        For Each row As DataRow In data.Tables(0).Rows
            tom_cpfcnpj = row("cpfcnpjdest").ToString
            nota = CInt(row("codigonf").ToString)
            If Not IsDBNull(row("dataemissao")) Then
                data_emissao = CDate(row("dataemissao").ToString)
            Else
                data_emissao = Nothing
            End If
            If Not IsDBNull(row("valordocumento")) Then
                valor = CDec(row("valordocumento").ToString)
            Else
                valor = 0
            End If
            razao = row("razaosocial").ToString
            inscricao_municipal = row("INSCRMUNICIPAL").ToString
            inscricao_estadual = row("INSCREST").ToString
            logradouro = row("ENDERECO").ToString
            numero = row("NUMERO").ToString
            cpfcnpj = row("cpfcnpj").ToString
            If Not IsDBNull(row("datacancelamento")) Then
                valor = 0
            End If
            GravarNota(nota, data_emissao, cpfcnpj, valor, tom_cpfcnpj, razao, inscricao_municipal, inscricao_estadual, logradouro, numero)
            lblconversao.Text = nota
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next
        MsgBox("final da operação", MsgBoxStyle.OkOnly)
        conn_internet.Close()
        cmd.Dispose()
    End Sub
    ''' <summary>
    ''' Inserts one note into `nfs_nota` with the extended buyer address (CEP, city code, UF). It is
    ''' used by `NotaUniao`, and each call opens and closes `conn`.
    ''' </summary>
    Sub GravarNota1(ByVal NumeroNfs As Integer, ByVal DataEmissaoNfs As Date, ByVal PrestadorCpfCnpj As String, ByVal ValorServicos As Decimal, ByVal TomadorCpfCnpj As String,
                   ByVal TomadorRazaoSocial As String, ByVal TomadorInscricaoMunicipal As String, ByVal TomadorInscricaoEstadual As String, ByVal TomadorEndereco As String, ByVal TomadorEnderecoNumero As String, _
                   ByVal tomadorEnderecoCEP As String, ByVal tomadorEnderecoCidadeCod As Integer, ByVal tomadorEnderecoUF As String)
        Dim cmdIns As New SqlClient.SqlCommand("", conn)
        cmdIns.CommandText = "insert into nfs_nota(NumeroNfs,DataEmissaoNfs,PrestadorCpfCnpj,ValorServicos,TomadorCpfCnpj,TomadorRazaoSocial,TomadorInscricaoMunicipal,TomadorInscricaoEstadual,TomadorEndereco,TomadorEnderecoNumero,tomadorEnderecoCEP,tomadorEnderecoCidadeCod,tomadorEnderecoUF) values (@NumeroNfs,@DataEmissaoNfs,@PrestadorCpfCnpj,@ValorServicos,@TomadorCpfCnpj,@TomadorRazaoSocial,@TomadorInscricaoMunicipal,@TomadorInscricaoEstadual,@TomadorEndereco,@TomadorEnderecoNumero,@tomadorEnderecoCEP,@tomadorEnderecoCidadeCod,@tomadorEnderecoUF)"
        cmdIns.Parameters.Add("@NumeroNfs", SqlDbType.Int).Value = NumeroNfs
        ' `Date.MinValue`, which is what callers get from assigning `Nothing` for a missing date,
        ' is sent as NULL instead of as that date.
        cmdIns.Parameters.Add("@DataEmissaoNfs", SqlDbType.DateTime).Value = If(DataEmissaoNfs = Date.MinValue, CObj(DBNull.Value), DataEmissaoNfs)
        cmdIns.Parameters.Add("@PrestadorCpfCnpj", SqlDbType.VarChar, 14).Value = PrestadorCpfCnpj
        cmdIns.Parameters.Add("@ValorServicos", SqlDbType.Decimal).Value = ValorServicos
        cmdIns.Parameters.Add("@TomadorCpfCnpj", SqlDbType.VarChar, 14).Value = TomadorCpfCnpj
        cmdIns.Parameters.Add("@TomadorRazaoSocial", SqlDbType.VarChar, 150).Value = TomadorRazaoSocial
        cmdIns.Parameters.Add("@TomadorInscricaoMunicipal", SqlDbType.VarChar, 15).Value = TomadorInscricaoMunicipal
        cmdIns.Parameters.Add("@TomadorInscricaoEstadual", SqlDbType.VarChar, 15).Value = TomadorInscricaoEstadual
        cmdIns.Parameters.Add("@TomadorEndereco", SqlDbType.VarChar, 125).Value = TomadorEndereco
        cmdIns.Parameters.Add("@TomadorEnderecoNumero", SqlDbType.VarChar, 10).Value = TomadorEnderecoNumero
        cmdIns.Parameters.Add("@tomadorEnderecoCEP", SqlDbType.VarChar, 9).Value = tomadorEnderecoCEP
        cmdIns.Parameters.Add("@tomadorEnderecoCidadeCod", SqlDbType.Int).Value = tomadorEnderecoCidadeCod
        cmdIns.Parameters.Add("@tomadorEnderecoUF", SqlDbType.VarChar, 2).Value = tomadorEnderecoUF
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdIns.ExecuteNonQuery()
        cmdIns = Nothing
        conn.Close()
    End Sub
    ''' <summary>
    ''' Inserts one service line into `nfs_servicos`. `idnfs` must be the `id` of an existing
    ''' `nfs_nota` row, as returned by `BuscaIDNFS`.
    ''' </summary>
    Sub GravarItens(ByVal idnfs As Integer, ByVal discriminacao As String, ByVal valorunitario As Decimal, ByVal quantidade As Integer)
        Dim cmdIns As New SqlClient.SqlCommand("", conn)
        cmdIns.CommandText = "insert into nfs_servicos(idnfs,discriminacao,valorunitario,quantidade) values (@idnfs,@discriminacao,@valorunitario,@quantidade)"
        cmdIns.Parameters.Add("@idnfs", SqlDbType.Int).Value = idnfs
        cmdIns.Parameters.Add("@discriminacao", SqlDbType.VarChar, 2000).Value = discriminacao
        cmdIns.Parameters.Add("@valorunitario", SqlDbType.Decimal).Value = valorunitario
        cmdIns.Parameters.Add("@quantidade", SqlDbType.Int).Value = quantidade
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdIns.ExecuteNonQuery()
        cmdIns = Nothing
        conn.Close()
    End Sub
    ''' <summary>
    ''' Inserts one note into `nfs_nota` with the ten basic fields and no buyer CEP, city or UF. It
    ''' is shared by `Consulta`, `Consulta1` and `ConsultaTomador`.
    ''' </summary>
    Sub GravarNota(ByVal NumeroNfs As Integer, ByVal DataEmissaoNfs As Date, ByVal PrestadorCpfCnpj As String, ByVal ValorServicos As Decimal, ByVal TomadorCpfCnpj As String,
                   ByVal TomadorRazaoSocial As String, ByVal TomadorInscricaoMunicipal As String, ByVal TomadorInscricaoEstadual As String, ByVal TomadorEndereco As String, ByVal TomadorEnderecoNumero As String)
        Dim cmdIns As New SqlClient.SqlCommand("", conn)
        cmdIns.CommandText = "insert into nfs_nota(NumeroNfs,DataEmissaoNfs,PrestadorCpfCnpj,ValorServicos,TomadorCpfCnpj,TomadorRazaoSocial,TomadorInscricaoMunicipal,TomadorInscricaoEstadual,TomadorEndereco,TomadorEnderecoNumero) values (@NumeroNfs,@DataEmissaoNfs,@PrestadorCpfCnpj,@ValorServicos,@TomadorCpfCnpj,@TomadorRazaoSocial,@TomadorInscricaoMunicipal,@TomadorInscricaoEstadual,@TomadorEndereco,@TomadorEnderecoNumero)"
        cmdIns.Parameters.Add("@NumeroNfs", SqlDbType.Int).Value = NumeroNfs
        ' Same NULL rule as `GravarNota1`: a `Date.MinValue` emission date is stored as NULL.
        cmdIns.Parameters.Add("@DataEmissaoNfs", SqlDbType.DateTime).Value = If(DataEmissaoNfs = Date.MinValue, CObj(DBNull.Value), DataEmissaoNfs)
        cmdIns.Parameters.Add("@PrestadorCpfCnpj", SqlDbType.VarChar, 14).Value = PrestadorCpfCnpj
        cmdIns.Parameters.Add("@ValorServicos", SqlDbType.Decimal).Value = ValorServicos
        cmdIns.Parameters.Add("@TomadorCpfCnpj", SqlDbType.VarChar, 14).Value = TomadorCpfCnpj
        cmdIns.Parameters.Add("@TomadorRazaoSocial", SqlDbType.VarChar, 150).Value = TomadorRazaoSocial
        cmdIns.Parameters.Add("@TomadorInscricaoMunicipal", SqlDbType.VarChar, 15).Value = TomadorInscricaoMunicipal
        cmdIns.Parameters.Add("@TomadorInscricaoEstadual", SqlDbType.VarChar, 15).Value = TomadorInscricaoEstadual
        cmdIns.Parameters.Add("@TomadorEndereco", SqlDbType.VarChar, 125).Value = TomadorEndereco
        cmdIns.Parameters.Add("@TomadorEnderecoNumero", SqlDbType.VarChar, 10).Value = TomadorEnderecoNumero
        ' Opens only when closed and always closes afterwards, so `conn` is closed after every
        ' call. Callers that open it themselves rely on that.
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cmdIns.ExecuteNonQuery()
        cmdIns = Nothing
        conn.Close()
    End Sub

    ''' <summary>
    ''' Any failure inside `ConTomador` is already shown in a message box there. The returned text
    ''' is not used here.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ConTomador()
    End Sub
    ''' <summary>
    ''' Same settings load as `Consultar`, but it runs `ConsultaTomador` on success and wraps
    ''' everything in a Try. Any exception is shown in a message box and its message is returned.
    ''' </summary>
    Function ConTomador()
        Dim scripthost As Object
        'define as variáveis
        Dim Wnomehost As String = ""
        Dim Wnomeuser As String = ""
        Dim Wnomesenha As String = ""
        Dim Wnomebd As String = ""
        Dim Wporta As String = ""
        Dim Wscript As String
        Dim parametrizacao As String = ""

        Try
            'variavel que recebe o dataset
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_configuracao_web where nome = @nome", conn)
            da.SelectCommand.Parameters.Add("@nome", SqlDbType.VarChar).Value = "notaeletronica"
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                'objeto recebe os dados retornados da consulta da base local
                Dim row As DataRow = ds.Tables(0).Rows(0)
                'preenche as variáveis com os dados de configuração previamente cadastrados no banco de dados
                Wnomehost = row("host_name").ToString  'preenche nome do host
                Wnomebd = row("data_base").ToString  'preenche nome da base de dados no servidor
                Wporta = row("porta").ToString   'preenche porta de acesso ao banco de dados
                Wnomeuser = row("usuario").ToString  'preenche o usuário
                Wnomesenha = Crypt(row("senha"))  'preenche a senha de acesso
                'preenche a versão do programa
                Wscript = row("versao").ToString
                scripthost = row("site").ToString
                If Wnomehost = "" Or Wnomebd = "" Or Wnomeuser = "" Or Wnomesenha = "" Or Wscript = "" Then
                    'verifica se os dados de login estão cadastrados em branco
                    parametrizacao = "Parâmetros de configuração inválido!"
                Else
                    'chama a função passando parametros e tenta conectar
                    parametrizacao = ConectaInternet(Wnomehost, Wnomeuser, Wnomesenha, Wnomebd, Wporta)
                    'caso seja possível conectar
                    If parametrizacao = "" Then
                        ConsultaTomador()
                    End If
                End If
            Else
                parametrizacao = "Configurar conexão com o banco de dados web"
            End If
            Return parametrizacao
        Catch ex As Exception
            ' The message box shows the exception text directly followed by "Erro!", with no
            ' separator.
            MsgBox(ex.Message & "Erro!", MsgBoxStyle.Critical)
            Return ex.Message
        End Try

    End Function
    ''' <summary>
    ''' Imports notes joined with buyer data from the MySQL `cliente` table into `nfs_nota` through
    ''' `GravarNota`. A problem during the load or the loop stops the import with a message box, and
    ''' the outer Catch discards anything else silently.
    ''' </summary>
    Sub ConsultaTomador()
        Try
            Dim data As New DataSet
            Dim Wcidade As String = ""
            Dim Exc As Double = 0
            ' Both joins are inner joins, so notes whose buyer is missing from `cliente`, or whose
            ' buyer city has no `tb_ibge` row, are not imported. DISTINCT removes rows duplicated
            ' by those joins.
            Dim sql As String = "SELECT DISTINCT notas_emitidas.CPFCNPJ, notas_emitidas.CPFCNPJDEST, notas_emitidas.CODIGONF, notas_emitidas.DATAEMISSAO, notas_emitidas.VALORDOCUMENTO, notas_emitidas.DATACANCELAMENTO, cliente.INSCRMUNICIPAL, cliente.INSCRESTADUAL, cliente.ENDERECO, cliente.NUMERO, cliente.COMPLEMENTO, cliente.BAIRRO, cliente.TELEFONE, cliente.CIDADE, cliente.UF, cliente.CEP, cliente.EMAIL, tb_ibge.ibge, cliente.RAZAOSOCIAL FROM cliente INNER JOIN notas_emitidas ON notas_emitidas.CPFCNPJDEST = cliente.CPFCNPJ INNER JOIN tb_ibge ON cliente.CIDADE = tb_ibge.cidade ORDER BY CPFCNPJ"
            Dim cmd As MySqlCommand = New MySqlCommand(sql, conn_internet)
            Try
                conn_internet.Open()
                Dim da As New MySqlDataAdapter(cmd)
                data.EnforceConstraints = False
                da.Fill(data)
                'variáveis que receberão os campos do banco de dados de origem
                Dim tom_cpfcnpj As Object
                Dim tom_data_emissao As Object
                Dim tom_num_nota As Object
                Dim tom_valor_servico As Object
                Dim tom_razao As Object
                Dim tom_inscricao_municipal As Object
                Dim tom_inscricao_estadual As Object
                Dim tom_logradouro As Object
                Dim tom_numero As Object
                Dim cpfcnpj As Object
                Dim num_nota As String = ""
                Dim cid_nome As String = ""

                For Each row As DataRow In data.Tables(0).Rows

                    tom_cpfcnpj = row("cpfcnpjdest").ToString
                    tom_num_nota = row("codigonf").ToString
                    tom_data_emissao = row("dataemissao").ToString
                    tom_valor_servico = row("valordocumento").ToString
                    tom_razao = row("razaosocial").ToString
                    tom_inscricao_municipal = row("INSCRMUNICIPAL").ToString
                    tom_inscricao_estadual = row("INSCRESTADUAL").ToString
                    tom_logradouro = row("ENDERECO").ToString
                    tom_numero = row("NUMERO").ToString
                    cpfcnpj = row("cpfcnpj").ToString
                    ' Same rule as `Consulta`: cancelled notes are written with value 0.
                    If Not IsDBNull(row("datacancelamento")) Then
                        tom_valor_servico = 0
                    End If
                    ' The implicit conversions happen at this call. For example, an empty
                    ' `dataemissao` string cannot become a `Date`, the exception is caught below,
                    ' and the remaining rows are not imported.
                    GravarNota(tom_num_nota, tom_data_emissao, cpfcnpj, tom_valor_servico, tom_cpfcnpj, tom_razao, tom_inscricao_municipal, tom_inscricao_estadual, tom_logradouro, tom_numero)
                    My.Application.DoEvents()
                Next
            Catch x As OleDbException
                Throw New Exception("Erro BD : " & x.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn_internet.Close()
                cmd.Dispose()
            End Try
        Catch ex As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Normalizes the service item codes in `tb_itens_prestador` to four digits and copies each
    ''' rate into `web_tb_servico` for the current exercise `WkExercicio`.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim cmd As SqlCommand = New SqlCommand("", conn)
        Dim cont As Integer = 0
        ' Code 9999 is excluded from the count, so an exercise whose only service row is 9999
        ' still counts as not generated.
        cmd.CommandText = "Select count(*) from web_tb_servico where exercicio = @exercicio and subitemlista <> 9999"
        cmd.Parameters.AddWithValue("@exercicio", WkExercicio)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then
            conn.Open()
        End If
        cont = cmd.ExecuteScalar
        conn.Close()
        ' With no service rows for the exercise there is nothing to receive rates, so the
        ' conversion stops before changing any item code.
        If cont = 0 Then
            MsgBox("Favor Gerar web_tb_servico para o exercicio de " & WkExercicio & " na abertura de exercício")
            Exit Sub
        End If
        Dim aliquota As Decimal = 0
        Dim item As String = ""
        Dim data As New DataSet
        ' DISTINCT on item and rate means one code with two different rates yields two rows and is
        ' processed twice.
        Dim da As New SqlDataAdapter("Select distinct item,aliquota from tb_itens_prestador where not aliquota is null and ( not cpfcnpj is null or cpfcnpj <> '')", conn)
        da.Fill(data)
        For Each row As DataRow In data.Tables(0).Rows
            ' A null rate is already filtered by the query, so this fallback to 0 only guards the
            ' conversion.
            If Not IsDBNull(row("aliquota")) Then
                aliquota = CDec(row("aliquota").ToString)
            Else
                aliquota = 0
            End If
            item = row("item").ToString
            ' A code with dots has them removed and is padded to four digits. For example, "7.02"
            ' becomes "702" and then "0702", while "14.01" becomes "1401".
            If item.Contains(".") Then
                item = Replace(item, ".", "")
                If Len(item) = 3 Then
                    item = "0" & item
                End If
            Else
                ' A code without dots is read as an item with no subitem and gets "01" appended.
                ' For example, "7" becomes "0701" and "14" becomes "1401", and a three-digit "702"
                ' is only padded to "0702".
                If Len(item) = 1 Then
                    item = "0" & item & "01"
                Else
                    ' After "01" is appended a two-digit code has length 4, so the three-digit
                    ' check below only applies to codes that were three digits from the start.
                    If Len(item) = 2 Then
                        item += "01"
                    End If
                    If Len(item) = 3 Then
                        item = "0" & item
                    End If
                End If

            End If
            Dim cmdUPD As New SqlClient.SqlCommand("", conn)
            ' Every row still holding the old code is renamed and given this rate. For a repeated
            ' code the second pass finds nothing left to rename unless the code was already
            ' normalized.
            cmdUPD.CommandText = "update tb_itens_prestador set item = @item,aliquota=@aliquota where item=@itemvelho"
            cmdUPD.Parameters.Add("@item", SqlDbType.VarChar).Value = item
            cmdUPD.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = aliquota
            ' The match uses the untransformed original code from the row.
            cmdUPD.Parameters.Add("@itemvelho", SqlDbType.VarChar).Value = row("item").ToString
            conn.Open()

            cmdUPD.ExecuteNonQuery()
            cmdUPD = Nothing
            conn.Close()
            Dim cmdUPD1 As New SqlClient.SqlCommand("", conn)
            ' Matched on the normalized code, so a code seen twice with different rates ends with
            ' the last rate processed in `web_tb_servico`.
            cmdUPD1.CommandText = "update web_tb_servico set aliquota=@aliquota where subitemlista=@subitemlista and exercicio = @exercicio"
            cmdUPD1.Parameters.Add("@subitemlista", SqlDbType.VarChar).Value = item
            cmdUPD1.Parameters.Add("@aliquota", SqlDbType.Decimal).Value = aliquota
            cmdUPD1.Parameters.AddWithValue("@exercicio", WkExercicio)
            conn.Open()
            cmdUPD1.ExecuteNonQuery()
            cmdUPD1 = Nothing
            conn.Close()
            lblconversao.Text = item
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next
        MsgBox("final da operacao!")
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        NotaUniao()
    End Sub
    ''' <summary>
    ''' Copies active rows of the local `_notas` table into `nfs_nota` through `GravarNota1`,
    ''' resolving each buyer's state and city codes on the way. It must run before `NotaUniaoItens`,
    ''' which attaches items to the notes created here.
    ''' </summary>
    Public Sub NotaUniao()
        Dim data As New DataSet
        Dim sql As String
        Dim Wcidade As String = ""
        Dim Exc As Double = 0
        Dim numero As Integer = 0
        Dim dataservico As Date
        Dim valor As Decimal
        valor = 0
        Dim tomador_cpfcnpj As String = ""
        Dim tomador As String = ""
        Dim tomador_im As String = ""
        Dim tomador_inscricao As String = ""
        Dim tomador_rua As String = ""
        Dim tomador_numero As String = ""
        Dim tomador_cep As String = ""
        Dim cpfcnpj As String = ""
        Dim tomador_cidade_cod As Integer = 0
        Dim tomador_uf As String = ""
        Dim tomador_cidade As String = ""
        Dim qualida As Integer = 0
        ' Ordering by contributor and number groups each issuer's notes in sequence.
        sql = "select * from _notas where ativo='1' order by CodigoContribuinte,Numero"
        Dim da As New SqlDataAdapter(sql, conn)
        da.Fill(data)
        For Each row As DataRow In data.Tables(0).Rows
            tomador_cpfcnpj = row("tomadorcpfcnpj").ToString
            ' The string is converted implicitly to `Integer`, so a non-numeric number stops the
            ' whole loop with an exception.
            numero = row("numero").ToString
            If Not IsDBNull(row("dtaServico")) Then
                dataservico = CDate(row("dtaServico").ToString)
            Else
                dataservico = Nothing
            End If
            ' The `valor` column is compared as text, so a null or empty value gives 0.
            If Not IsDBNull(row("valor")) AndAlso row("valor") <> "" Then
                qualida = InStr(row("valor"), ",")
                If qualida = 0 Then
                    valor = CDec(row("valor").ToString)
                Else
                    ' When a comma is present, only two digits after it are kept. For example,
                    ' "1234,5678" has its comma at position 5, giving "1234," plus "56", so
                    ' "1234,56" is then parsed by `CDec` with the current culture.
                    valor = CDec(Mid(row("valor").ToString, 1, qualida) & Mid(row("valor").ToString, qualida + 1, 2))
                End If
            Else
                valor = 0
            End If
            tomador = row("tomador").ToString
            tomador_im = row("tomadorinscricaomunicipal").ToString
            tomador_inscricao = row("tomadorinscricaoestadual").ToString
            tomador_cep = row("tomadorcep").ToString
            tomador_rua = row("TomadorRua").ToString
            tomador_numero = row("TomadorNumero").ToString
            cpfcnpj = row("cpfcnpj").ToString
            tomador_uf = row("estadotomador").ToString
            tomador_uf = row("estadotomador").ToString
            ' The variable briefly holds the state id. `BuscaIDEstado` returns "Erro" on failure,
            ' and `Val` turns that into 0.
            tomador_cidade_cod = CInt(Val(BuscaIDEstado(tomador_uf)))
            tomador_cidade = row("cidadeTomador").ToString
            ' Accents are stripped because the city is found by exact name in `tb_cidades`. For
            ' example, "São Paulo" is looked up as "Sao Paulo".
            tomador_cidade = RemoveAcentos(tomador_cidade)
            ' The city lookup needs the state id from the line above. If either lookup fails,
            ' `Val` of "Erro" gives 0 and the note is written with city code 0.
            tomador_cidade_cod = CInt(Val(BuscaIDCidade(tomador_cidade_cod, tomador_cidade)))
            ' As with `GravarNota`, a missing service date reaches `GravarNota1` as
            ' `Date.MinValue` and is stored as NULL.
            GravarNota1(numero, dataservico, cpfcnpj, valor, tomador_cpfcnpj, tomador, tomador_im, tomador_inscricao, tomador_rua, tomador_numero, tomador_cep, tomador_cidade_cod, tomador_uf)
            lblconversao.Text = numero
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next
        MsgBox("final da operação", MsgBoxStyle.OkOnly)
    End Sub
    ''' <summary>
    ''' Copies the `_itens` rows into `nfs_servicos`, linking each one to the `nfs_nota` row with
    ''' the same issuer document and note number. Items whose note cannot be found are skipped
    ''' without a message.
    ''' </summary>
    Public Sub NotaUniaoItens()
        Dim data As New DataSet
        Dim sql As String
        Dim Wcidade As String = ""
        Dim Exc As Double = 0
        Dim numero As Integer = 0
        Dim valor As Decimal
        valor = 0
        Dim cpfcnpj As String = ""
        Dim descricao As String = ""
        Dim qualida As Integer = 0
        Dim quantidade As Integer = 0
        Dim idnfs As Integer = 0
        Dim cpf1 As String = ""
        Dim num1 As Integer = 0
        ' Sorted by issuer and number so the items of one note are inserted together.
        sql = "select cpfcnpj,numero,descricao,valor,quantidade from _itens order by cpfcnpj,numero"
        Dim da As New SqlDataAdapter(sql, conn)
        da.Fill(data)
        For Each row As DataRow In data.Tables(0).Rows
            numero = row("numero").ToString

            If Not IsDBNull(row("valor")) AndAlso row("valor") <> "" Then
                qualida = InStr(row("valor"), ",")
                If qualida = 0 Then
                    valor = CDec(row("valor").ToString)
                Else
                    ' Same two-decimal truncation as `NotaUniao`. For example, "10,999" becomes
                    ' "10,99" before `CDec`.
                    valor = CDec(Mid(row("valor").ToString, 1, qualida) & Mid(row("valor").ToString, qualida + 1, 2))
                End If
            Else
                valor = 0
            End If
            cpfcnpj = row("cpfcnpj").ToString
            ' `CInt` of an empty or non-numeric quantity throws and stops the loop, and the items
            ' already inserted stay in place.
            quantidade = CInt(row("quantidade").ToString)
            descricao = row("descricao").ToString
            ' `BuscaIDNFS` returns 0 when no note matches, which is why only positive ids are
            ' written.
            idnfs = CInt(BuscaIDNFS(cpfcnpj, CInt(numero)))
            If idnfs > 0 Then
                GravarItens(idnfs, descricao, valor, quantidade)
            End If
            lblconversao.Text = numero
            lblconversao.Refresh()
            My.Application.DoEvents()
        Next
        MsgBox("final da operação", MsgBoxStyle.OkOnly)
    End Sub
    ''' <summary>
    ''' Replaces each character of `x` with the character at the same index of `y`, so the two
    ''' strings must stay aligned and `y` must be at least as long as `x`. For example, "São João"
    ''' becomes "Sao Joao".
    ''' </summary>
    Function RemoveAcentos(ByVal texto As String) As String

        ' Upper- and lower-case forms are listed separately because each replace is
        ' case-sensitive. Multi-letter forms such as "Æ" and "ß" map to a single letter.
        Dim x As String = "ŠŒŽšœžŸ¥µÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖØÙÚÛÜÝßàáâãäåæçèéêëìíîïðñòóôõöøùúûüýÿº"
        Dim y As String = "SOZsozYYuAAAAAAACEEEEIIIIDNOOOOOOUUUUYsaaaaaaaceeeeiiiionoooooouuuuyy " 'espaço no final...

        ' One `Replace` pass per mapped character, so the cost grows with the table length times
        ' the text length.
        For i As Integer = 0 To x.Length - 1
            texto = Replace(texto, x.Chars(i), y.Chars(i))
        Next 'o replace usa compareMethod.Binary
        'e diferencia A de a, por exemplo.
        Return texto

    End Function

    ''' <summary>
    ''' Returns the `id` of the first `nfs_nota` row with this number and issuer document, or 0 when
    ''' there is no such row or the query fails. With no row, `Rows(0)` throws and the Catch returns
    ''' 0.
    ''' </summary>
    Function BuscaIDNFS(ByVal cpfcnpj As String, ByVal nota As Integer)
        Try
            Dim cont As Integer = 0
            Dim data As New DataSet

            Dim da As New SqlDataAdapter("Select id from nfs_nota where numeronfs = @nota and prestadorcpfcnpj=@prestadorcpfcnpj", conn)
            da.SelectCommand.Parameters.Add("@nota", SqlDbType.Int).Value = nota
            da.SelectCommand.Parameters.Add("@prestadorcpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            da.Fill(data)
            ' Only the first match is used, so duplicate notes from repeated imports all resolve
            ' to whichever row the database returns first.
            Dim row As DataRow = data.Tables(0).Rows(0)
            If Not IsDBNull(row("id")) Then
                cont = CInt(row("id").ToString)
            End If
            Return cont
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns the state id for a state abbreviation. On no match or any error it returns the text
    ''' "Erro" instead of a number, which callers pass through `Val` to get 0.
    ''' </summary>
    Function BuscaIDEstado(ByVal uf As String)
        Try
            Dim cont As Integer = 0
            Dim data As New DataSet

            Dim da As New SqlDataAdapter("Select estadoID from tb_estados where estadosigla = @uf", conn)
            da.SelectCommand.Parameters.Add("@uf", SqlDbType.VarChar).Value = uf
            da.Fill(data)
            Dim row As DataRow = data.Tables(0).Rows(0)
            If Not IsDBNull(row("estadoID")) Then
                cont = CInt(row("estadoID").ToString)
            End If
            Return cont
        Catch ex As Exception
            ' Reached when no state matches, because `Rows(0)` throws on an empty table.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the city id for a state id (the `uf` parameter is that integer id, not an
    ''' abbreviation) and an exact city name. It returns "Erro" when nothing matches or the query
    ''' fails.
    ''' </summary>
    Function BuscaIDCidade(ByVal uf As Integer, ByVal cidade As String)
        Try
            Dim cont As Integer = 0
            Dim data As New DataSet

            ' The name must match `CidNome` exactly as the database compares it, which is why
            ' callers strip accents first.
            Dim da As New SqlDataAdapter("Select cidadeID from tb_cidades where EstadoID = @uf and CidNome=@cidade", conn)
            da.SelectCommand.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            da.SelectCommand.Parameters.Add("@cidade", SqlDbType.VarChar).Value = cidade
            da.Fill(data)
            Dim row As DataRow = data.Tables(0).Rows(0)
            If Not IsDBNull(row("CidadeID")) Then
                cont = CInt(row("CidadeID").ToString)
            End If
            Return cont
        Catch ex As Exception
            Return "Erro"
        End Try


    End Function

    ''' <summary>
    ''' Must follow Button4's `NotaUniao` run, otherwise no items find their note and nothing is
    ''' inserted.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        NotaUniaoItens()
    End Sub

    ''' <summary>
    ''' Starts the same settings load and MySQL note import as Button1, through `Consultar1` and
    ''' `Consulta1`. The returned message is discarded.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Consultar1()
    End Sub
End Class
