' Reads and rewrites the municipality's electronic service invoices and looks up the registers
' that the invoice screens need. Every query goes through Tabela, which binds name and value pairs
' through Parametro and fills a DataTable. Valor takes the first cell of such a table and turns an
' empty result or NULL into Nothing, which callers replace with 0, "" or a default. Writes go
' through Executar, which opens the shared connection when it is closed and always closes it
' afterwards. A note's change log is written before its lines: GravarLogNfse returns the log
' number that GravarLogNfseServico needs.
Imports System.Data.SqlClient

''' <summary>
''' Data of the issued service invoices (nfs_nota, nfs_servicos and their change logs) for the
''' invoice change screen (FrmNfseAlteracao) and the inspection screen (FrmNfseFiscaliza), and the
''' registers they look up: providers (tb_cadastro_fiscal), the providers' takers (nfs_tomador),
''' states and municipalities, services and their rates (web_tb_servico), CNAEs and the Simples
''' Nacional bands (nfs_simples_faixa). Everything goes through CadSis.conn.
''' </summary>
Public Class dbNfse

    ''' <summary>
    ''' ADO.NET treats a parameter whose value is Nothing as not supplied, so Nothing is turned into
    ''' DBNull.Value to send a SQL NULL. AddWithValue infers the SQL type from the .NET type of the
    ''' value, so a String goes as text and an Integer as int.
    ''' </summary>
    Private Shared Sub Parametro(ByVal cmd As SqlCommand, ByVal nome As String, ByVal valor As Object)
        cmd.Parameters.AddWithValue(nome, If(valor, DBNull.Value))
    End Sub

    Private Function Tabela(ByVal sql As String, ByVal ParamArray parametros() As Object) As DataTable
        Dim cmd As New SqlCommand(sql, conn)
        ' The step of 2 walks the pairs. With five elements the bound is 3, so i takes 0 and 2:
        ' two pairs are bound and the unpaired fifth element is ignored.
        For i As Integer = 0 To parametros.Length - 2 Step 2
            Parametro(cmd, parametros(i), parametros(i + 1))
        Next
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(cmd)
        da.Fill(dt)
        Return dt
    End Function

    ''' <summary>
    ''' An array handed to a ParamArray is passed on as it is, so Tabela sees the same flat pairs.
    ''' MIN, MAX and SUM over no matching rows return one row holding NULL, and that also comes back
    ''' as Nothing.
    ''' </summary>
    Private Function Valor(ByVal sql As String, ByVal ParamArray parametros() As Object) As Object
        Dim dt As DataTable = Tabela(sql, parametros)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>
    ''' Returns the number of rows the statement affected. There is no Catch, so a failure still
    ''' reaches the caller, but Finally closes the connection first.
    ''' </summary>
    Private Function Executar(ByVal cmd As SqlCommand) As Integer
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            Return cmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Function

#Region "Notas"

    ''' <summary>
    ''' The search grid: number, verification code, issue, net value, provider, taker and due date
    ''' of the notes of a provider, with a verification code or a number (each filter only when
    ''' given).
    ''' </summary>
    Public Function BuscarNotas(ByVal prestadorCpfCnpj As String, ByVal codigoVerificacao As String, ByVal numeroNfse As String) As DataTable
        ' WHERE 1 = 1 lets every optional filter start with AND. With no filter at all, every note
        ' is listed.
        Dim sql As String = "SELECT ID, NumeroNfs, CodigoVerificacao, DataEmissaoNfs, ValorLiquidoNfs, PrestadorCpfCnpj, PrestadorRazaoSocial, " &
            "TomadorCpfCnpj, TomadorRazaoSocial, DataVencimento FROM nfs_nota WHERE 1 = 1"
        Dim parametros As New List(Of Object)
        ' In a one-line If, the statements after the colon belong to the Then, so a parameter pair
        ' is added only together with its filter. For example, a provider "123" with the other two
        ' fields empty yields one filter and one pair.
        If prestadorCpfCnpj <> "" Then sql &= " AND PrestadorCpfCnpj = @prestador" : parametros.AddRange({"@prestador", prestadorCpfCnpj})
        If codigoVerificacao <> "" Then sql &= " AND CodigoVerificacao = @codigo" : parametros.AddRange({"@codigo", codigoVerificacao})
        ' CInt raises an error on text that is not a number, before any query runs.
        If numeroNfse <> "" Then sql &= " AND NumeroNfs = @numero" : parametros.AddRange({"@numero", CInt(numeroNfse)})
        Return Tabela(sql & " ORDER BY PrestadorCpfCnpj, NumeroNfs", parametros.ToArray)
    End Function

    ''' <summary>
    ''' One note with everything the change screen shows: its columns (text and amounts never
    ''' null), the names of the provider's and taker's cities, the states of the municipalities of
    ''' incidence (null when it has none) and of the service, and the provider's register number.
    ''' </summary>
    Public Function BuscarNotas(ByVal idNfse As Integer) As DataTable
        ' The defaults fill the screen's fields for a null column: ExigibilidadeIss 1,
        ' IncentivoFiscal 2, OptanteSimplesNacional 2, IssRetido 2, "0" for CEPs and item, 0 for
        ' codes and amounts. The federal tax bases and the incidence fields stay nullable. The
        ' incidence and service states come from the city codes through tb_cidades and tb_estados,
        ' not from a stored column. The provider's register number comes from matching
        ' tb_cadastro_fiscal by CPF/CNPJ. Returns an empty table for an unknown ID.
        Return Tabela("SELECT n.ID, n.NumeroNfs, ISNULL(n.NumeroNfsSubstituida, '0') AS NumeroNfsSubstituida, ISNULL(n.CodigoVerificacao, '') AS CodigoVerificacao, " &
            "n.Competencia, n.DataEmissaoNfs, n.PrestadorCpfCnpj, ISNULL(n.PrestadorNomeFantasia, '') AS PrestadorNomeFantasia, ISNULL(n.PrestadorRazaoSocial, '') AS PrestadorRazaoSocial, " &
            "ISNULL(n.PrestadorInscricaoMunicipal, '') AS PrestadorInscricaoMunicipal, ISNULL(n.PrestadorInscricaoEstadual, '') AS PrestadorInscricaoEstadual, " &
            "ISNULL(n.PrestadorEndereco, '') AS PrestadorEndereco, ISNULL(n.PrestadorEnderecoNumero, '') AS PrestadorEnderecoNumero, " &
            "ISNULL(n.PrestadorEnderecoComplemento, '') AS PrestadorEnderecoComplemento, ISNULL(n.PrestadorEnderecoBairro, '') AS PrestadorEnderecoBairro, " &
            "ISNULL(cp.CidNome, '') AS PrestadorCidadeNome, ISNULL(n.PrestadorEnderecoUF, '') AS PrestadorEnderecoUF, ISNULL(n.PrestadorEnderecoCep, '0') AS PrestadorEnderecoCep, " &
            "ISNULL(n.PrestadorTelefone, '') AS PrestadorTelefone, ISNULL(n.PrestadorEmail, '') AS PrestadorEmail, ISNULL(n.PrestadorEnderecoCidade, 0) AS PrestadorEnderecoCidade, " &
            "ISNULL(n.TomadorCpfCnpj, '') AS TomadorCpfCnpj, ISNULL(n.TomadorRazaoSocial, '') AS TomadorRazaoSocial, ISNULL(n.TomadorInscricaoMunicipal, '') AS TomadorInscricaoMunicipal, " &
            "ISNULL(n.TomadorInscricaoEstadual, '') AS TomadorInscricaoEstadual, ISNULL(n.TomadorEndereco, '') AS TomadorEndereco, ISNULL(n.TomadorEnderecoNumero, '') AS TomadorEnderecoNumero, " &
            "ISNULL(n.TomadorEnderecoComplemento, '') AS TomadorEnderecoComplemento, ISNULL(n.TomadorEnderecoBairro, '') AS TomadorEnderecoBairro, " &
            "ISNULL(ct.CidNome, '') AS TomadorCidadeNome, ISNULL(n.TomadorEnderecoUF, '') AS TomadorEnderecoUF, ISNULL(n.TomadorEnderecoCep, '0') AS TomadorEnderecoCep, " &
            "ISNULL(n.TomadorTelefone, '') AS TomadorTelefone, ISNULL(n.TomadorEmail, '') AS TomadorEmail, ISNULL(n.TomadorEnderecoCidadeCod, 0) AS TomadorEnderecoCidadeCod, " &
            "ISNULL(n.TomadorEnderecoCidade, 0) AS TomadorEnderecoCidade, ISNULL(n.ExigibilidadeIss, 1) AS ExigibilidadeISS, ISNULL(n.NumeroProcesso, '') AS NumeroProcesso, " &
            "ISNULL(n.RegimeEspecialTributacao, 0) AS RegimeEspecialTributacao, ISNULL(n.IncentivoFiscal, 2) AS IncentivoFiscal, ISNULL(n.OptanteSimplesNacional, 2) AS OptanteSimplesNacional, " &
            "ei.EstadoSigla AS MunicipioIncidenciaUF, n.MunicipioIncidenciaCod, n.MunicipioIncidencia, " &
            "ISNULL(es.EstadoSigla, '') AS MunicipioPrestacaoServicoUF, ISNULL(n.MunicipioPrestacaoServicoCod, 0) AS MunicipioPrestacaoServicoCod, ISNULL(n.MunicipioPrestacaoServico, 0) AS MunicipioPrestacaoServico, " &
            "ISNULL(cf.cadastro, 0) AS PrestadorCodigo, ISNULL(n.CodigoCnae, 0) AS CodigoCnae, ISNULL(n.ItemListaServico, '0') AS ItemListaServico, " &
            "ISNULL(n.ValorServicos, 0) AS ValorServicos, n.BaseCalculoPis, ISNULL(n.AliquotaPis, 0) AS AliquotaPis, ISNULL(n.ValorPis, 0) AS ValorPis, " &
            "n.BaseCalculoCofins, ISNULL(n.AliquotaCofins, 0) AS AliquotaCofins, ISNULL(n.ValorCofins, 0) AS ValorCofins, " &
            "n.BaseCalculoInss, ISNULL(n.AliquotaInss, 0) AS AliquotaInss, ISNULL(n.ValorInss, 0) AS ValorInss, " &
            "n.BaseCalculoIr, ISNULL(n.AliquotaIr, 0) AS AliquotaIr, ISNULL(n.ValorIr, 0) AS ValorIr, " &
            "n.BaseCalculoCsll, ISNULL(n.AliquotaCsll, 0) AS AliquotaCsll, ISNULL(n.ValorCsll, 0) AS ValorCsll, " &
            "ISNULL(n.DescontoCondicionado, 0) AS DescontoCondicionado, ISNULL(n.DescontoIncondicionado, 0) AS DescontoIncondicionado, " &
            "ISNULL(n.OutrasRetencoes, 0) AS OutrasRetencoes, ISNULL(n.ValorDeducoes, 0) AS ValorDeducoes, ISNULL(n.BaseCalculo, 0) AS BaseCalculo, " &
            "ISNULL(n.AliquotaServicos, 0) AS AliquotaServicos, ISNULL(n.ValorIss, 0) AS ValorIss, ISNULL(n.IssRetido, 2) AS IssRetido, " &
            "ISNULL(n.ValorIssRetido, 0) AS ValorIssRetido, ISNULL(n.ValorRecolher, 0) AS ValorRecolher, ISNULL(n.ValorTotalTributos, 0) AS ValorTotalTributos, " &
            "ISNULL(n.ValorLiquidoNfs, 0) AS ValorLiquidoNfs, ISNULL(n.CodigoObra, '') AS CodigoObra, ISNULL(n.Art, '') AS Art, " &
            "ISNULL(n.OutrasInformacoes, '') AS OutrasInformacoes, n.DataVencimento " &
            "FROM nfs_nota n " &
            "LEFT JOIN tb_cidades cp ON cp.CidadeID = n.PrestadorEnderecoCidade " &
            "LEFT JOIN tb_cidades ct ON ct.CidadeID = n.TomadorEnderecoCidadeCod " &
            "LEFT JOIN tb_cidades ci ON ci.CidadeID = n.MunicipioIncidenciaCod LEFT JOIN tb_estados ei ON ei.EstadoID = ci.EstadoID " &
            "LEFT JOIN tb_cidades cs ON cs.CidadeID = n.MunicipioPrestacaoServicoCod LEFT JOIN tb_estados es ON es.EstadoID = cs.EstadoID " &
            "LEFT JOIN tb_cadastro_fiscal cf ON cf.cpfcnpj = n.PrestadorCpfCnpj " &
            "WHERE n.ID = @id", "@id", idNfse)
    End Function

    ''' <summary>
    ''' The lines of a note: ID, description, unit value, quantity and their product.
    ''' </summary>
    Public Function BuscarNfseServicos(ByVal idNfse As Integer) As DataTable
        ' ValorTotal is computed here and not stored. When either the unit value or the quantity
        ' is NULL, the product is NULL too.
        Return Tabela("SELECT ID, discriminacao AS Discriminacao, valorunitario AS ValorUnitario, quantidade AS Quantidade, " &
            "valorunitario * quantidade AS ValorTotal FROM nfs_servicos WHERE IdNfs = @id ORDER BY ID", "@id", idNfse)
    End Function

    ''' <summary>
    ''' The values arrive as Object so that empty grid cells are written as NULL through Parametro.
    ''' Returns the rows changed, 0 for an unknown ID. The note's own totals are not touched here;
    ''' AtualizarNfse rewrites them.
    ''' </summary>
    Public Function AtualizarNfseServico(ByVal id As Object, ByVal discriminacao As Object, ByVal valorUnitario As Object, ByVal quantidade As Object) As Integer
        Dim cmd As New SqlCommand("UPDATE nfs_servicos SET discriminacao = @discriminacao, valorunitario = @valorunitario, quantidade = @quantidade WHERE ID = @id", conn)
        Parametro(cmd, "@discriminacao", discriminacao)
        Parametro(cmd, "@valorunitario", valorUnitario)
        Parametro(cmd, "@quantidade", quantidade)
        Parametro(cmd, "@id", id)
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Keeps a line as it was before a change (nfs_servicos_log), under the note's log.
    ''' </summary>
    Public Sub GravarLogNfseServico(ByVal idNfse As Integer, ByVal logId As Integer, ByVal id As Object, ByVal discriminacao As Object,
                                    ByVal valorUnitario As Object, ByVal quantidade As Object, ByVal valorTotal As Object, ByVal usuario As Integer)
        ' LogData comes from the server clock, and LogID ties the line to the nfs_nota_log row
        ' whose number GravarLogNfse returned.
        Dim cmd As New SqlCommand("INSERT INTO nfs_servicos_log (LogID, IdNfs, ServicoID, Discriminacao, ValorUnitario, Quantidade, ValorTotal, Usuario, LogData) " &
            "VALUES (@logid, @idnfs, @id, @discriminacao, @valorunitario, @quantidade, @valortotal, @usuario, GETDATE())", conn)
        Parametro(cmd, "@logid", logId)
        Parametro(cmd, "@idnfs", idNfse)
        Parametro(cmd, "@id", id)
        Parametro(cmd, "@discriminacao", discriminacao)
        Parametro(cmd, "@valorunitario", valorUnitario)
        Parametro(cmd, "@quantidade", quantidade)
        Parametro(cmd, "@valortotal", valorTotal)
        Parametro(cmd, "@usuario", usuario)
        ' The count of inserted rows is discarded. An error raised by the insert still reaches the
        ' caller after Executar closes the connection.
        Executar(cmd)
    End Sub

    ''' <summary>
    ''' First, previous, next and last note of the provider by ID; 0 when there is none that way.
    ''' </summary>
    Public Function MovePrimeiro(ByVal prestadorCpfCnpj As String) As Integer
        ' If with two operands returns the first one unless it is Nothing. A provider with no
        ' notes therefore gives 0, and the Object result is converted to Integer on return.
        Return If(Valor("SELECT MIN(ID) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador", "@prestador", prestadorCpfCnpj), 0)
    End Function

    Public Function MoveUltimo(ByVal prestadorCpfCnpj As String) As Integer
        Return If(Valor("SELECT MAX(ID) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador", "@prestador", prestadorCpfCnpj), 0)
    End Function

    Public Function MoveAnterior(ByVal idNfse As String, ByVal prestadorCpfCnpj As String) As Integer
        ' idNfse arrives as text, and CInt raises an error on a non-number. At the provider's
        ' first note no smaller ID exists, MAX gives NULL and the result is 0, which lets the
        ' caller see it is at the end.
        Return If(Valor("SELECT MAX(ID) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador AND ID < @id", "@prestador", prestadorCpfCnpj, "@id", CInt(idNfse)), 0)
    End Function

    Public Function MoveProximo(ByVal idNfse As String, ByVal prestadorCpfCnpj As String) As Integer
        ' The mirror of MoveAnterior: the smallest ID above the current one, 0 at the provider's
        ' last note.
        Return If(Valor("SELECT MIN(ID) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador AND ID > @id", "@prestador", prestadorCpfCnpj, "@id", CInt(idNfse)), 0)
    End Function

    ''' <summary>
    ''' The day of the month after the competence on which the ISS is due (web_tb_Configs, as the
    ''' month closing reads it: the year's row or the year-0 row, else the latest year's copied to
    ''' this one); "" when the portal never set it.
    ''' </summary>
    Public Function BuscarDiaRecolhimentoImposto(ByVal chave As String, ByVal exercicio As Integer) As String
        ' The fallback CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO is asked only when BUSCAR returns
        ' Nothing for the key and year.
        Dim configs As New dbEncerramentoMovimento
        Dim linha As DataRow = configs.BUSCAR(chave, exercicio)
        If linha Is Nothing Then linha = configs.CONFIGURAR_DIA_RECOLHIMENTO_IMPOSTO()
        If linha Is Nothing Then Return ""
        ' The day is read from column Valor as text, as the configuration row holds it.
        Return linha("Valor").ToString
    End Function

#End Region

#Region "Prestadores e tomadores"

    ''' <summary>
    ''' The providers that issue electronic invoices.
    ''' </summary>
    Public Function BuscarPrestadores() As DataTable
        ' Only providers flagged 'Sim' that have a CPF/CNPJ are listed, ordered by company name.
        Return Tabela("SELECT cpfcnpj, razaosocial FROM tb_cadastro_fiscal WHERE notaeletronica = 'Sim' AND cpfcnpj IS NOT NULL ORDER BY razaosocial")
    End Function

    ''' <summary>
    ''' The provider as registered: names, registrations, street, number, complement, district,
    ''' city name and state, CEP, phone and the e-mail of its taxpayer.
    ''' </summary>
    Public Function BuscarPrestador(ByVal cpfcnpj As String) As DataTable
        ' The joins are LEFT so that a provider with no street, city, state or taxpayer row is
        ' still returned, with "" (or "0" for the CEP) in those columns. Register number, names,
        ' registrations and phone come as stored and may be NULL.
        Return Tabela("SELECT cf.cadastro, cf.razaosocial, cf.nomefantasia, cf.cpfcnpj, cf.inscr_municipal, cf.inscr_estadual, ISNULL(l.nome, '') AS logradouro, " &
            "ISNULL(cf.numero, '') AS numero, ISNULL(cf.complemento, '') AS complemento, ISNULL(cf.bairro, '') AS bairro, ISNULL(c.CidNome, '') AS cidade, " &
            "ISNULL(e.EstadoSigla, '') AS uf, ISNULL(cf.cep, '0') AS cep, cf.tel_comercial, ISNULL(ct.email, '') AS email " &
            "FROM tb_cadastro_fiscal cf LEFT JOIN tb_logradouro l ON l.codigo = cf.logradouro LEFT JOIN tb_cidades c ON c.CidadeID = cf.cidade " &
            "LEFT JOIN tb_estados e ON e.EstadoID = cf.uf LEFT JOIN tb_contribuinte ct ON ct.codigo = cf.contribuinte WHERE cf.cpfcnpj = @cpfcnpj", "@cpfcnpj", cpfcnpj)
    End Function

    ''' <summary>
    ''' The provider's fiscal data as registered: regime, ISS exigibility, Simples Nacional option.
    ''' </summary>
    Public Function BuscarDadosFiscais(ByVal cpfcnpj As String) As DataTable
        ' The columns are returned as stored, with no defaults, so the caller must handle NULL.
        ' The result is an empty table for an unknown CPF/CNPJ.
        Return Tabela("SELECT regime, exigibilidade_iss, optante_simples FROM tb_cadastro_fiscal WHERE cpfcnpj = @cpfcnpj", "@cpfcnpj", cpfcnpj)
    End Function

    ''' <summary>
    ''' A taker as the provider registered it on the portal (nfs_tomador), with the name of its
    ''' city.
    ''' </summary>
    Public Function BuscarTomador(ByVal prestadorCpfCnpj As String, ByVal tomadorCpfCnpj As String) As DataTable
        ' Both CPF/CNPJs must match, so a taker registered under another provider is not found and
        ' the table comes back empty.
        Return Tabela("SELECT t.CpfCnpjTomador, ISNULL(t.RazaoSocialTomador, '') AS RazaoSocialTomador, ISNULL(t.InscricaoMunicipalTomador, '') AS InscricaoMunicipalTomador, " &
            "ISNULL(t.InscricaoEstadualTomador, '') AS InscricaoEstadualTomador, ISNULL(t.EnderecoTomador, '') AS EnderecoTomador, ISNULL(t.NumeroEnderecoTomador, '') AS NumeroEnderecoTomador, " &
            "ISNULL(t.ComplementoEnderecoTomador, '') AS ComplementoEnderecoTomador, ISNULL(t.BairroTomador, '') AS BairroTomador, ISNULL(c.CidNome, '') AS CidadeTomador, " &
            "ISNULL(t.UfTomador, '') AS UfTomador, ISNULL(t.CepTomador, '0') AS CepTomador, ISNULL(t.TelefoneTomador, '') AS TelefoneTomador, ISNULL(t.EmailTomador, '') AS EmailTomador, " &
            "ISNULL(t.CidadeTomadorCod, 0) AS CidadeTomadorCod FROM nfs_tomador t LEFT JOIN tb_cidades c ON c.CidadeID = t.CidadeTomadorCod " &
            "WHERE t.PrestadorCpfCnpj = @prestador AND t.CpfCnpjTomador = @tomador", "@prestador", prestadorCpfCnpj, "@tomador", tomadorCpfCnpj)
    End Function

#End Region

#Region "Municípios"

    ''' <summary>
    ''' The municipality that issues the notes: the IBGE code of the municipality's register
    ''' (tb_empresa, latest year); 0 when it was not set.
    ''' </summary>
    Public Function BuscarIBGEMunicipioGerador() As Integer
        ' Only the latest year's row is read. IsNumeric turns an empty or non-numeric value into 0
        ' as well as a NULL one.
        Dim ibge As Object = Valor("SELECT TOP 1 ibge FROM tb_empresa ORDER BY exercicio_corrente DESC")
        If ibge Is Nothing OrElse Not IsNumeric(ibge) Then Return 0
        Return CInt(ibge)
    End Function

    Public Function BuscarEstados() As DataTable
        ' The abbreviation comes first and the ID second, ordered by abbreviation.
        Return Tabela("SELECT EstadoSigla, EstadoID FROM tb_estados ORDER BY EstadoSigla")
    End Function

    ''' <summary>
    ''' The municipalities of a state: code, then name (the screen reads the name by position).
    ''' </summary>
    Public Function BuscarCidades(ByVal uf As String) As DataTable
        ' The code column is aliased CidadeId, and the state is matched by its abbreviation, not
        ' by its ID.
        Return Tabela("SELECT c.CidadeID AS CidadeId, c.CidNome FROM tb_cidades c INNER JOIN tb_estados e ON e.EstadoID = c.EstadoID " &
            "WHERE e.EstadoSigla = @uf ORDER BY c.CidNome", "@uf", uf)
    End Function

    ''' <summary>
    ''' The IBGE code of a municipality by name and state; "" when there is none.
    ''' </summary>
    Public Function BuscarIBGECidade(ByVal cidade As String, ByVal uf As String) As String
        ' The name must equal the stored one under the column's collation. TOP 1 picks a single
        ' city when a state has several with that name, and the code comes back as text.
        Dim ibge As Object = Valor("SELECT TOP 1 c.CidadeID FROM tb_cidades c INNER JOIN tb_estados e ON e.EstadoID = c.EstadoID " &
            "WHERE c.CidNome = @cidade AND e.EstadoSigla = @uf", "@cidade", cidade, "@uf", uf)
        Return If(ibge Is Nothing, "", ibge.ToString)
    End Function

#End Region

#Region "Serviços e CNAE"

    ''' <summary>
    ''' The provider's CNAEs (and the note's own, if it is no longer registered): VALUE, the code's
    ''' seven digits; TEXT, the code and its description.
    ''' </summary>
    Public Function BuscarCnaes(ByVal cadastro As Double, ByVal cnaeSelecionado As String) As DataTable
        ' The provider filter sits in the ON clause, so every CNAE is joined. The WHERE keeps
        ' those linked to this provider or equal to the note's code, and DISTINCT drops a CNAE
        ' linked more than once. CLng rounds the Double to a whole number, halves to even. A
        ' Nothing code becomes "", so only registered CNAEs are listed.
        Dim cnaes As DataTable = Tabela("SELECT DISTINCT c.codigo, c.descricao FROM tb_cnae_fiscal c " &
            "LEFT JOIN tb_cadastro_fiscal_cnae cc ON cc.cnae = c.codigo AND cc.cadastro = @cadastro " &
            "WHERE cc.cadastro IS NOT NULL OR c.codigo = @cnae ORDER BY c.codigo", "@cadastro", CLng(cadastro), "@cnae", If(cnaeSelecionado, ""))
        Dim dt As New DataTable
        dt.Columns.Add("VALUE", GetType(String))
        dt.Columns.Add("TEXT", GetType(String))
        For Each r As DataRow In cnaes.Rows
            ' Keeps only the digits of the stored code, so "1234-5/67" becomes "1234567".
            Dim digitos As String = New String(r("codigo").ToString.Where(Function(c) Char.IsDigit(c)).ToArray)
            ' PadLeft makes VALUE seven digits even for a shorter code: "4-5/67" gives "4567" and
            ' then "0004567".
            dt.Rows.Add(digitos.PadLeft(7, "0"c), r("codigo").ToString & " - " & r("descricao").ToString)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' The service items the provider is registered for (tb_itens_prestador) and the note's own:
    ''' SubItemLista and DescItemLista of web_tb_servico.
    ''' </summary>
    Public Function BuscarServicos(ByVal prestadorCpfCnpj As String, ByVal servicoSelecionado As Integer) As DataTable
        ' web_tb_servico holds one row per item and year, so GROUP BY gives one row per item, and
        ' MAX picks the alphabetically greatest description across years. The items in
        ' tb_itens_prestador are text, hence the conversion of subitemlista to varchar before IN.
        Return Tabela("SELECT s.subitemlista AS SubItemLista, MAX(s.DescItemLista) AS DescItemLista FROM web_tb_servico s " &
            "WHERE s.subitemlista = @servico OR CONVERT(varchar(20), s.subitemlista) IN (SELECT i.item FROM tb_itens_prestador i WHERE i.cpfcnpj = @prestador) " &
            "GROUP BY s.subitemlista ORDER BY s.subitemlista", "@servico", servicoSelecionado, "@prestador", prestadorCpfCnpj)
    End Function

    ''' <summary>
    ''' The service item's ISS rate in percent (its latest year); 0 when unknown.
    ''' </summary>
    Public Function BuscarAliquota(ByVal subItemLista As Integer) As Decimal
        ' The latest year's row is taken. The Object result is converted to Decimal, and no row or
        ' a NULL rate gives 0.
        Return If(Valor("SELECT TOP 1 Aliquota FROM web_tb_servico WHERE subitemlista = @servico ORDER BY exercicio DESC", "@servico", subItemLista), 0D)
    End Function

    ''' <summary>
    ''' Whether the service item's ISS is withheld by the taker (its latest year).
    ''' </summary>
    Public Function BuscarRetencao(ByVal subItemLista As Integer) As Boolean
        Dim retido As Object = Valor("SELECT TOP 1 ISSRetido FROM web_tb_servico WHERE subitemlista = @servico ORDER BY exercicio DESC", "@servico", subItemLista)
        ' AndAlso skips CBool when there is no value, so a missing or NULL entry reads as not
        ' withheld. CBool turns any nonzero number into True.
        Return retido IsNot Nothing AndAlso CBool(retido)
    End Function

#End Region

#Region "Simples Nacional (RBT12)"

    ''' <summary>
    ''' The months (Ano, Mes) of the twelve before the current one in which the provider issued
    ''' notes, oldest first.
    ''' </summary>
    Public Function BuscarMesesApuradosRBT12(ByVal prestadorCpfCnpj As String) As DataTable
        ' The window runs from the first day of the month twelve months back up to, but not
        ' including, the first day of the current month. Run in March, it covers March of last
        ' year through February. Status 1 is left out, and ISNULL keeps notes without a status in
        ' the count.
        Dim inicio As New Date(Today.Year, Today.Month, 1)
        Return Tabela("SELECT YEAR(Competencia) AS Ano, MONTH(Competencia) AS Mes FROM nfs_nota " &
            "WHERE PrestadorCpfCnpj = @prestador AND Competencia >= @de AND Competencia < @ate AND ISNULL(Status, 0) <> 1 " &
            "GROUP BY YEAR(Competencia), MONTH(Competencia) ORDER BY YEAR(Competencia), MONTH(Competencia)",
            "@prestador", prestadorCpfCnpj, "@de", inicio.AddMonths(-12), "@ate", inicio)
    End Function

    ''' <summary>
    ''' The provider's gross revenue in a month: the services of its notes not cancelled.
    ''' </summary>
    Public Function BuscarValorMensalRBT12(ByVal prestadorCpfCnpj As String, ByVal ano As Integer, ByVal mes As Integer) As Decimal
        ' YEAR and MONTH of the competence select the month. The sum covers services of every note
        ' not in status 1, and a month with none gives 0.
        Return If(Valor("SELECT SUM(ValorServicos) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador AND YEAR(Competencia) = @ano AND MONTH(Competencia) = @mes AND ISNULL(Status, 0) <> 1",
            "@prestador", prestadorCpfCnpj, "@ano", ano, "@mes", mes), 0D)
    End Function

    ''' <summary>
    ''' A month's revenue, added up by the screen to average the months it has.
    ''' </summary>
    Public Function BuscarMediaMensalRBT12(ByVal prestadorCpfCnpj As String, ByVal ano As Integer, ByVal mes As Integer) As Decimal
        ' Returns exactly what BuscarValorMensalRBT12 returns for the same month.
        Return BuscarValorMensalRBT12(prestadorCpfCnpj, ano, mes)
    End Function

    ''' <summary>
    ''' RBT12: the provider's revenue in the twelve months before the current one.
    ''' </summary>
    Public Function BuscarRBT12(ByVal prestadorCpfCnpj As String) As Decimal
        Dim inicio As New Date(Today.Year, Today.Month, 1)
        ' Uses the same window and status rule as BuscarMesesApuradosRBT12. The result therefore
        ' equals the sum of BuscarValorMensalRBT12 over the months that list returns.
        Return If(Valor("SELECT SUM(ValorServicos) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador AND Competencia >= @de AND Competencia < @ate AND ISNULL(Status, 0) <> 1",
            "@prestador", prestadorCpfCnpj, "@de", inicio.AddMonths(-12), "@ate", inicio), 0D)
    End Function

    ''' <summary>
    ''' The Simples Nacional band of an annex that a revenue falls in (the first band holds
    ''' everything up to its ceiling): Aliquota and Iss in percent, ValorDeducao.
    ''' </summary>
    Public Function BuscarFaixa(ByVal rbt12 As Decimal, ByVal anexo As Integer) As DataTable
        ' The first band by number whose ceiling is at least the revenue is chosen. With ceilings
        ' of 180000 and 360000, a revenue of 200000 falls in band 2 and a revenue of 0 in band 1.
        ' A revenue above every ceiling of the annex gives an empty table.
        Return Tabela("SELECT TOP 1 Faixa, Aliquota, ValorDeducao, Iss FROM nfs_simples_faixa WHERE Anexo = @anexo AND ReceitaFinal >= @rbt12 ORDER BY Faixa",
            "@anexo", anexo, "@rbt12", rbt12)
    End Function

#End Region

#Region "Fiscalização"

    ''' <summary>
    ''' The providers that issue electronic invoices (one, when its CPF/CNPJ is given), with their
    ''' closing date: only Simples Nacional optants when opcaoSimples is "S"; only those with notes
    ''' in that status up to the reference date when a status is given.
    ''' </summary>
    Public Function BuscarEmissoresNota(ByVal prestadorCpfCnpj As String, ByVal dataReferencia As Date, ByVal opcaoSimples As String, ByVal status As Integer?) As DataTable
        Dim sql As String = "SELECT cf.cpfcnpj AS PrestadorCpfCnpj, cf.razaosocial AS RazaoSocial, cf.data_cancelamento FROM tb_cadastro_fiscal cf " &
            "WHERE cf.notaeletronica = 'Sim' AND cf.cpfcnpj IS NOT NULL"
        Dim parametros As New List(Of Object)
        If prestadorCpfCnpj <> "" Then sql &= " AND cf.cpfcnpj = @prestador" : parametros.AddRange({"@prestador", prestadorCpfCnpj})
        ' The option is a fixed literal, so it needs no parameter. Any value other than "S" lists
        ' all providers.
        If opcaoSimples = "S" Then sql &= " AND cf.optante_simples = 'S'"
        If status.HasValue Then
            ' Only notes issued before the day after the reference date count, which covers the
            ' whole reference day whatever its time.
            sql &= " AND EXISTS (SELECT 1 FROM nfs_nota n WHERE n.PrestadorCpfCnpj = cf.cpfcnpj AND n.Status = @status AND n.DataEmissaoNfs < @ate)"
            ' .Date drops the time before adding the day. A reference of 15:30 on a day gives
            ' midnight of the next day, so a note issued at 23:59 of the reference day still
            ' counts.
            parametros.AddRange({"@status", status.Value, "@ate", dataReferencia.Date.AddDays(1)})
        End If
        Return Tabela(sql & " ORDER BY cf.razaosocial", parametros.ToArray)
    End Function

    ''' <summary>
    ''' The day of the provider's last note up to the reference date; Nothing when it has none.
    ''' </summary>
    Public Function BuscarDataUltimaEmissao(ByVal prestadorCpfCnpj As Object, ByVal dataReferencia As Date) As Date
        ' The latest issue time among the provider's notes up to the end of the reference day, or
        ' Nothing when it has none.
        Dim ultima As Object = Valor("SELECT MAX(DataEmissaoNfs) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador AND DataEmissaoNfs < @ate",
            "@prestador", prestadorCpfCnpj, "@ate", dataReferencia.Date.AddDays(1))
        ' Returning Nothing from a function typed Date gives Date's default value, so callers
        ' receive Date.MinValue, not a null.
        If ultima Is Nothing Then Return Nothing
        Return CDate(ultima).Date
    End Function

    ''' <summary>
    ''' How many notes the provider issued up to the reference date in a status (0 open, 1
    ''' cancelled, 3 closed), or without one (Nothing: the notes of the old version).
    ''' </summary>
    Public Function BuscarTotaisNfs(ByVal prestadorCpfCnpj As Object, ByVal dataReferencia As Date, ByVal status As Integer?) As Integer
        ' The text ends in AND, so one of the two status conditions below must always be appended.
        Dim sql As String = "SELECT COUNT(*) FROM nfs_nota WHERE PrestadorCpfCnpj = @prestador AND DataEmissaoNfs < @ate AND "
        If status.HasValue Then
            ' COUNT(*) always yields one non-null row, so Valor returns a number and CInt gets at
            ' least 0.
            Return CInt(Valor(sql & "Status = @status", "@prestador", prestadorCpfCnpj, "@ate", dataReferencia.Date.AddDays(1), "@status", status.Value))
        End If
        ' = NULL matches nothing in SQL, so the notes without a status are selected with IS NULL.
        Return CInt(Valor(sql & "Status IS NULL", "@prestador", prestadorCpfCnpj, "@ate", dataReferencia.Date.AddDays(1)))
    End Function

#End Region

#Region "Alteração e log"

    ''' <summary>
    ''' Rewrites the note with the values of the screen (or, to undo, of the snapshot read before)
    ''' and returns the rows changed. The base, the net value and the total of taxes are worked out
    ''' from them by the screen's own rules (base = services - deductions - unconditional discount;
    ''' net = services - federal taxes - other retentions - ISS withheld - both discounts; taxes =
    ''' federal taxes + other retentions + ISS).
    ''' </summary>
    Public Function AtualizarNfse( _
        ByVal ID As Object, ByVal Competencia As Object, ByVal DataEmissaoNfs As Object, _
        ByVal PrestadorCpfCnpj As Object, ByVal PrestadorRazaoSocial As Object, _
        ByVal PrestadorNomeFantasia As Object, ByVal PrestadorEndereco As Object, _
        ByVal PrestadorEnderecoNumero As Object, ByVal PrestadorEnderecoComplemento As Object, _
        ByVal PrestadorEnderecoBairro As Object, ByVal PrestadorEnderecoCidade As Object, _
        ByVal PrestadorEnderecoUF As Object, ByVal PrestadorEnderecoCep As Object, _
        ByVal PrestadorEmail As Object, ByVal PrestadorTelefone As Object, _
        ByVal PrestadorInscricaoEstadual As Object, ByVal PrestadorInscricaoMunicipal As Object, _
        ByVal TomadorCpfCnpj As Object, ByVal TomadorRazaoSocial As Object, _
        ByVal TomadorInscricaoMunicipal As Object, ByVal TomadorInscricaoEstadual As Object, _
        ByVal TomadorEndereco As Object, ByVal TomadorEnderecoNumero As Object, _
        ByVal TomadorEnderecoComplemento As Object, ByVal TomadorEnderecoBairro As Object, _
        ByVal TomadorEnderecoCidade As Object, ByVal TomadorEnderecoCidadeCod As Object, _
        ByVal TomadorEnderecoUF As Object, ByVal TomadorEnderecoCep As Object, _
        ByVal TomadorEmail As Object, ByVal TomadorTelefone As Object, _
        ByVal ExigibilidadeIss As Object, ByVal NumeroProcesso As Object, _
        ByVal RegimeEspecialTributacao As Object, ByVal IncentivoFiscal As Object, _
        ByVal OptanteSimplesNacional As Object, ByVal MunicipioIncidencia As Object, _
        ByVal MunicipioIncidenciaCod As Object, ByVal MunicipioPrestacaoServico As Object, _
        ByVal MunicipioPrestacaoServicoCod As Object, ByVal CodigoCnae As Object, _
        ByVal ItemListaServico As Object, ByVal BaseCalculoPis As Object, _
        ByVal AliquotaPis As Object, ByVal ValorPis As Object, ByVal BaseCalculoCofins As Object, _
        ByVal AliquotaCofins As Object, ByVal ValorCofins As Object, _
        ByVal BaseCalculoInss As Object, ByVal AliquotaInss As Object, ByVal ValorInss As Object, _
        ByVal BaseCalculoIr As Object, ByVal AliquotaIr As Object, ByVal ValorIr As Object, _
        ByVal BaseCalculoCsll As Object, ByVal AliquotaCsll As Object, ByVal ValorCsll As Object, _
        ByVal DescontoIncondicionado As Object, ByVal DescontoCondicionado As Object, _
        ByVal OutrasRetencoes As Object, ByVal ValorDeducoes As Object, _
        ByVal ValorServicos As Object, ByVal AliquotaServicos As Object, ByVal ValorIss As Object, _
        ByVal IssRetido As Object, ByVal ValorIssRetido As Object, ByVal ValorRecolher As Object, _
        ByVal CodigoObra As Object, ByVal Art As Object, ByVal OutrasInformacoes As Object, _
        ByVal DataVencimento As Object) As Integer
        ' NumeroNfs, CodigoVerificacao and NumeroNfsSubstituida are not in the SET list and never
        ' change here. BaseCalculo, ValorLiquidoNfs and ValorTotalTributos are computed by the
        ' server from the same parameters. With services 1000, deductions 100 and unconditional
        ' discount 50, the base is 850. With PIS 6.5, COFINS 30, IR 15 and CSLL 10, the net is
        ' 1000 - 61.5 - 50 = 888.5, and with ISS 42.5 the taxes total 104. A NULL term makes the
        ' computed value NULL.
        Dim cmd As New SqlCommand("UPDATE nfs_nota SET " &
            "Competencia = @Competencia, DataEmissaoNfs = @DataEmissaoNfs, PrestadorCpfCnpj = @PrestadorCpfCnpj," &
            "PrestadorRazaoSocial = @PrestadorRazaoSocial, PrestadorNomeFantasia = @PrestadorNomeFantasia," &
            "PrestadorEndereco = @PrestadorEndereco, PrestadorEnderecoNumero = @PrestadorEnderecoNumero," &
            "PrestadorEnderecoComplemento = @PrestadorEnderecoComplemento," &
            "PrestadorEnderecoBairro = @PrestadorEnderecoBairro, PrestadorEnderecoCidade = @PrestadorEnderecoCidade," &
            "PrestadorEnderecoUF = @PrestadorEnderecoUF, PrestadorEnderecoCep = @PrestadorEnderecoCep," &
            "PrestadorEmail = @PrestadorEmail, PrestadorTelefone = @PrestadorTelefone," &
            "PrestadorInscricaoEstadual = @PrestadorInscricaoEstadual," &
            "PrestadorInscricaoMunicipal = @PrestadorInscricaoMunicipal, TomadorCpfCnpj = @TomadorCpfCnpj," &
            "TomadorRazaoSocial = @TomadorRazaoSocial, TomadorInscricaoMunicipal = @TomadorInscricaoMunicipal," &
            "TomadorInscricaoEstadual = @TomadorInscricaoEstadual, TomadorEndereco = @TomadorEndereco," &
            "TomadorEnderecoNumero = @TomadorEnderecoNumero, TomadorEnderecoComplemento = @TomadorEnderecoComplemento," &
            "TomadorEnderecoBairro = @TomadorEnderecoBairro, TomadorEnderecoCidade = @TomadorEnderecoCidade," &
            "TomadorEnderecoCidadeCod = @TomadorEnderecoCidadeCod, TomadorEnderecoUF = @TomadorEnderecoUF," &
            "TomadorEnderecoCep = @TomadorEnderecoCep, TomadorEmail = @TomadorEmail, TomadorTelefone = @TomadorTelefone," &
            "ExigibilidadeIss = @ExigibilidadeIss, NumeroProcesso = @NumeroProcesso," &
            "RegimeEspecialTributacao = @RegimeEspecialTributacao, IncentivoFiscal = @IncentivoFiscal," &
            "OptanteSimplesNacional = @OptanteSimplesNacional, MunicipioIncidencia = @MunicipioIncidencia," &
            "MunicipioIncidenciaCod = @MunicipioIncidenciaCod, MunicipioPrestacaoServico = @MunicipioPrestacaoServico," &
            "MunicipioPrestacaoServicoCod = @MunicipioPrestacaoServicoCod, CodigoCnae = @CodigoCnae," &
            "ItemListaServico = @ItemListaServico, BaseCalculoPis = @BaseCalculoPis, AliquotaPis = @AliquotaPis," &
            "ValorPis = @ValorPis, BaseCalculoCofins = @BaseCalculoCofins, AliquotaCofins = @AliquotaCofins," &
            "ValorCofins = @ValorCofins, BaseCalculoInss = @BaseCalculoInss, AliquotaInss = @AliquotaInss," &
            "ValorInss = @ValorInss, BaseCalculoIr = @BaseCalculoIr, AliquotaIr = @AliquotaIr, ValorIr = @ValorIr," &
            "BaseCalculoCsll = @BaseCalculoCsll, AliquotaCsll = @AliquotaCsll, ValorCsll = @ValorCsll," &
            "DescontoIncondicionado = @DescontoIncondicionado, DescontoCondicionado = @DescontoCondicionado," &
            "OutrasRetencoes = @OutrasRetencoes, ValorDeducoes = @ValorDeducoes, ValorServicos = @ValorServicos," &
            "AliquotaServicos = @AliquotaServicos, ValorIss = @ValorIss, IssRetido = @IssRetido," &
            "ValorIssRetido = @ValorIssRetido, ValorRecolher = @ValorRecolher, CodigoObra = @CodigoObra, Art = @Art," &
            "OutrasInformacoes = @OutrasInformacoes, DataVencimento = @DataVencimento" & "," &
            "BaseCalculo = @ValorServicos - @ValorDeducoes - @DescontoIncondicionado, " &
            "ValorLiquidoNfs = @ValorServicos - @ValorPis - @ValorCofins - @ValorInss - @ValorIr - @ValorCsll - @OutrasRetencoes - @ValorIssRetido - @DescontoIncondicionado - @DescontoCondicionado, " &
            "ValorTotalTributos = @ValorPis + @ValorCofins + @ValorInss + @ValorIr + @ValorCsll + @OutrasRetencoes + @ValorIss " &
            "WHERE ID = @ID", conn)
        ' SqlClient binds parameters by name, so the order of these calls does not matter. Each
        ' @name used in the SQL must be added exactly once, or the server reports it as not
        ' supplied. An unknown ID changes 0 rows.
        Parametro(cmd, "@ID", ID)
        Parametro(cmd, "@Competencia", Competencia)
        Parametro(cmd, "@DataEmissaoNfs", DataEmissaoNfs)
        Parametro(cmd, "@PrestadorCpfCnpj", PrestadorCpfCnpj)
        Parametro(cmd, "@PrestadorRazaoSocial", PrestadorRazaoSocial)
        Parametro(cmd, "@PrestadorNomeFantasia", PrestadorNomeFantasia)
        Parametro(cmd, "@PrestadorEndereco", PrestadorEndereco)
        Parametro(cmd, "@PrestadorEnderecoNumero", PrestadorEnderecoNumero)
        Parametro(cmd, "@PrestadorEnderecoComplemento", PrestadorEnderecoComplemento)
        Parametro(cmd, "@PrestadorEnderecoBairro", PrestadorEnderecoBairro)
        Parametro(cmd, "@PrestadorEnderecoCidade", PrestadorEnderecoCidade)
        Parametro(cmd, "@PrestadorEnderecoUF", PrestadorEnderecoUF)
        Parametro(cmd, "@PrestadorEnderecoCep", PrestadorEnderecoCep)
        Parametro(cmd, "@PrestadorEmail", PrestadorEmail)
        Parametro(cmd, "@PrestadorTelefone", PrestadorTelefone)
        Parametro(cmd, "@PrestadorInscricaoEstadual", PrestadorInscricaoEstadual)
        Parametro(cmd, "@PrestadorInscricaoMunicipal", PrestadorInscricaoMunicipal)
        Parametro(cmd, "@TomadorCpfCnpj", TomadorCpfCnpj)
        Parametro(cmd, "@TomadorRazaoSocial", TomadorRazaoSocial)
        Parametro(cmd, "@TomadorInscricaoMunicipal", TomadorInscricaoMunicipal)
        Parametro(cmd, "@TomadorInscricaoEstadual", TomadorInscricaoEstadual)
        Parametro(cmd, "@TomadorEndereco", TomadorEndereco)
        Parametro(cmd, "@TomadorEnderecoNumero", TomadorEnderecoNumero)
        Parametro(cmd, "@TomadorEnderecoComplemento", TomadorEnderecoComplemento)
        Parametro(cmd, "@TomadorEnderecoBairro", TomadorEnderecoBairro)
        Parametro(cmd, "@TomadorEnderecoCidade", TomadorEnderecoCidade)
        Parametro(cmd, "@TomadorEnderecoCidadeCod", TomadorEnderecoCidadeCod)
        Parametro(cmd, "@TomadorEnderecoUF", TomadorEnderecoUF)
        Parametro(cmd, "@TomadorEnderecoCep", TomadorEnderecoCep)
        Parametro(cmd, "@TomadorEmail", TomadorEmail)
        Parametro(cmd, "@TomadorTelefone", TomadorTelefone)
        Parametro(cmd, "@ExigibilidadeIss", ExigibilidadeIss)
        Parametro(cmd, "@NumeroProcesso", NumeroProcesso)
        Parametro(cmd, "@RegimeEspecialTributacao", RegimeEspecialTributacao)
        Parametro(cmd, "@IncentivoFiscal", IncentivoFiscal)
        Parametro(cmd, "@OptanteSimplesNacional", OptanteSimplesNacional)
        Parametro(cmd, "@MunicipioIncidencia", MunicipioIncidencia)
        Parametro(cmd, "@MunicipioIncidenciaCod", MunicipioIncidenciaCod)
        Parametro(cmd, "@MunicipioPrestacaoServico", MunicipioPrestacaoServico)
        Parametro(cmd, "@MunicipioPrestacaoServicoCod", MunicipioPrestacaoServicoCod)
        Parametro(cmd, "@CodigoCnae", CodigoCnae)
        Parametro(cmd, "@ItemListaServico", ItemListaServico)
        Parametro(cmd, "@BaseCalculoPis", BaseCalculoPis)
        Parametro(cmd, "@AliquotaPis", AliquotaPis)
        Parametro(cmd, "@ValorPis", ValorPis)
        Parametro(cmd, "@BaseCalculoCofins", BaseCalculoCofins)
        Parametro(cmd, "@AliquotaCofins", AliquotaCofins)
        Parametro(cmd, "@ValorCofins", ValorCofins)
        Parametro(cmd, "@BaseCalculoInss", BaseCalculoInss)
        Parametro(cmd, "@AliquotaInss", AliquotaInss)
        Parametro(cmd, "@ValorInss", ValorInss)
        Parametro(cmd, "@BaseCalculoIr", BaseCalculoIr)
        Parametro(cmd, "@AliquotaIr", AliquotaIr)
        Parametro(cmd, "@ValorIr", ValorIr)
        Parametro(cmd, "@BaseCalculoCsll", BaseCalculoCsll)
        Parametro(cmd, "@AliquotaCsll", AliquotaCsll)
        Parametro(cmd, "@ValorCsll", ValorCsll)
        Parametro(cmd, "@DescontoIncondicionado", DescontoIncondicionado)
        Parametro(cmd, "@DescontoCondicionado", DescontoCondicionado)
        Parametro(cmd, "@OutrasRetencoes", OutrasRetencoes)
        Parametro(cmd, "@ValorDeducoes", ValorDeducoes)
        ' Bound once, but used in three computed columns as well as in its own.
        Parametro(cmd, "@ValorServicos", ValorServicos)
        Parametro(cmd, "@AliquotaServicos", AliquotaServicos)
        Parametro(cmd, "@ValorIss", ValorIss)
        Parametro(cmd, "@IssRetido", IssRetido)
        Parametro(cmd, "@ValorIssRetido", ValorIssRetido)
        Parametro(cmd, "@ValorRecolher", ValorRecolher)
        Parametro(cmd, "@CodigoObra", CodigoObra)
        Parametro(cmd, "@Art", Art)
        Parametro(cmd, "@OutrasInformacoes", OutrasInformacoes)
        Parametro(cmd, "@DataVencimento", DataVencimento)
        Return Executar(cmd)
    End Function

    ''' <summary>
    ''' Keeps the note as it was before a change (nfs_nota_log) with the user who changed it, and
    ''' returns the new log's number, 0 when it could not be written.
    ''' </summary>
    Public Function GravarLogNfse( _
        ByVal ID As Object, ByVal NumeroNfs As Object, ByVal CodigoVerificacao As Object, _
        ByVal Competencia As Object, ByVal NumeroNfsSubstituida As Object, _
        ByVal DataEmissaoNfs As Object, ByVal PrestadorCpfCnpj As Object, _
        ByVal PrestadorRazaoSocial As Object, ByVal PrestadorNomeFantasia As Object, _
        ByVal PrestadorEndereco As Object, ByVal PrestadorEnderecoNumero As Object, _
        ByVal PrestadorEnderecoComplemento As Object, ByVal PrestadorEnderecoBairro As Object, _
        ByVal PrestadorEnderecoCidade As Object, ByVal PrestadorEnderecoUF As Object, _
        ByVal PrestadorEnderecoCep As Object, ByVal PrestadorEmail As Object, _
        ByVal PrestadorTelefone As Object, ByVal PrestadorInscricaoEstadual As Object, _
        ByVal PrestadorInscricaoMunicipal As Object, ByVal TomadorCpfCnpj As Object, _
        ByVal TomadorRazaoSocial As Object, ByVal TomadorInscricaoMunicipal As Object, _
        ByVal TomadorInscricaoEstadual As Object, ByVal TomadorEndereco As Object, _
        ByVal TomadorEnderecoNumero As Object, ByVal TomadorEnderecoComplemento As Object, _
        ByVal TomadorEnderecoBairro As Object, ByVal TomadorEnderecoCidade As Object, _
        ByVal TomadorEnderecoCidadeCod As Object, ByVal TomadorEnderecoUF As Object, _
        ByVal TomadorEnderecoCep As Object, ByVal TomadorEmail As Object, _
        ByVal TomadorTelefone As Object, ByVal ExigibilidadeIss As Object, _
        ByVal NumeroProcesso As Object, ByVal RegimeEspecialTributacao As Object, _
        ByVal IncentivoFiscal As Object, ByVal OptanteSimplesNacional As Object, _
        ByVal MunicipioIncidencia As Object, ByVal MunicipioIncidenciaCod As Object, _
        ByVal MunicipioPrestacaoServico As Object, ByVal MunicipioPrestacaoServicoCod As Object, _
        ByVal CodigoCnae As Object, ByVal ItemListaServico As Object, _
        ByVal BaseCalculoPis As Object, ByVal AliquotaPis As Object, ByVal ValorPis As Object, _
        ByVal BaseCalculoCofins As Object, ByVal AliquotaCofins As Object, _
        ByVal ValorCofins As Object, ByVal BaseCalculoInss As Object, ByVal AliquotaInss As Object, _
        ByVal ValorInss As Object, ByVal BaseCalculoIr As Object, ByVal AliquotaIr As Object, _
        ByVal ValorIr As Object, ByVal BaseCalculoCsll As Object, ByVal AliquotaCsll As Object, _
        ByVal ValorCsll As Object, ByVal DescontoIncondicionado As Object, _
        ByVal DescontoCondicionado As Object, ByVal OutrasRetencoes As Object, _
        ByVal ValorDeducoes As Object, ByVal ValorServicos As Object, _
        ByVal AliquotaServicos As Object, ByVal ValorIss As Object, ByVal IssRetido As Object, _
        ByVal ValorIssRetido As Object, ByVal ValorRecolher As Object, ByVal CodigoObra As Object, _
        ByVal Art As Object, ByVal OutrasInformacoes As Object, ByVal DataVencimento As Object, _
        ByVal BaseCalculo As Object, ByVal ValorLiquidoNfs As Object, ByVal ValorCredito As Object, _
        ByVal ValorTotalTributos As Object, ByVal Usuario As Object) As Integer
        ' The insert and SELECT SCOPE_IDENTITY() run as one batch. The batch returns the identity
        ' generated for this log row in this scope, not one made by a trigger.
        Dim cmd As New SqlCommand("INSERT INTO nfs_nota_log (LogData, " &
            "NfsID, NumeroNfs, CodigoVerificacao, Competencia, NumeroNfsSubstituida, DataEmissaoNfs, PrestadorCpfCnpj," &
            "PrestadorRazaoSocial, PrestadorNomeFantasia, PrestadorEndereco, PrestadorEnderecoNumero," &
            "PrestadorEnderecoComplemento, PrestadorEnderecoBairro, PrestadorEnderecoCidade, PrestadorEnderecoUF," &
            "PrestadorEnderecoCep, PrestadorEmail, PrestadorTelefone, PrestadorInscricaoEstadual," &
            "PrestadorInscricaoMunicipal, TomadorCpfCnpj, TomadorRazaoSocial, TomadorInscricaoMunicipal," &
            "TomadorInscricaoEstadual, TomadorEndereco, TomadorEnderecoNumero, TomadorEnderecoComplemento," &
            "TomadorEnderecoBairro, TomadorEnderecoCidade, TomadorEnderecoCidadeCod, TomadorEnderecoUF," &
            "TomadorEnderecoCep, TomadorEmail, TomadorTelefone, ExigibilidadeIss, NumeroProcesso," &
            "RegimeEspecialTributacao, IncentivoFiscal, OptanteSimplesNacional, MunicipioIncidencia," &
            "MunicipioIncidenciaCod, MunicipioPrestacaoServico, MunicipioPrestacaoServicoCod, CodigoCnae," &
            "ItemListaServico, BaseCalculoPis, AliquotaPis, ValorPis, BaseCalculoCofins, AliquotaCofins, ValorCofins," &
            "BaseCalculoInss, AliquotaInss, ValorInss, BaseCalculoIr, AliquotaIr, ValorIr, BaseCalculoCsll, AliquotaCsll," &
            "ValorCsll, DescontoIncondicionado, DescontoCondicionado, OutrasRetencoes, ValorDeducoes, ValorServicos," &
            "AliquotaServicos, ValorIss, IssRetido, ValorIssRetido, ValorRecolher, CodigoObra, Art, OutrasInformacoes," &
            "DataVencimento, BaseCalculo, ValorLiquidoNfs, ValorCredito, ValorTotalTributos, Usuario" & ") VALUES (GETDATE(), " &
            "@ID, @NumeroNfs, @CodigoVerificacao, @Competencia, @NumeroNfsSubstituida, @DataEmissaoNfs, @PrestadorCpfCnpj," &
            "@PrestadorRazaoSocial, @PrestadorNomeFantasia, @PrestadorEndereco, @PrestadorEnderecoNumero," &
            "@PrestadorEnderecoComplemento, @PrestadorEnderecoBairro, @PrestadorEnderecoCidade, @PrestadorEnderecoUF," &
            "@PrestadorEnderecoCep, @PrestadorEmail, @PrestadorTelefone, @PrestadorInscricaoEstadual," &
            "@PrestadorInscricaoMunicipal, @TomadorCpfCnpj, @TomadorRazaoSocial, @TomadorInscricaoMunicipal," &
            "@TomadorInscricaoEstadual, @TomadorEndereco, @TomadorEnderecoNumero, @TomadorEnderecoComplemento," &
            "@TomadorEnderecoBairro, @TomadorEnderecoCidade, @TomadorEnderecoCidadeCod, @TomadorEnderecoUF," &
            "@TomadorEnderecoCep, @TomadorEmail, @TomadorTelefone, @ExigibilidadeIss, @NumeroProcesso," &
            "@RegimeEspecialTributacao, @IncentivoFiscal, @OptanteSimplesNacional, @MunicipioIncidencia," &
            "@MunicipioIncidenciaCod, @MunicipioPrestacaoServico, @MunicipioPrestacaoServicoCod, @CodigoCnae," &
            "@ItemListaServico, @BaseCalculoPis, @AliquotaPis, @ValorPis, @BaseCalculoCofins, @AliquotaCofins," &
            "@ValorCofins, @BaseCalculoInss, @AliquotaInss, @ValorInss, @BaseCalculoIr, @AliquotaIr, @ValorIr," &
            "@BaseCalculoCsll, @AliquotaCsll, @ValorCsll, @DescontoIncondicionado, @DescontoCondicionado," &
            "@OutrasRetencoes, @ValorDeducoes, @ValorServicos, @AliquotaServicos, @ValorIss, @IssRetido, @ValorIssRetido," &
            "@ValorRecolher, @CodigoObra, @Art, @OutrasInformacoes, @DataVencimento, @BaseCalculo, @ValorLiquidoNfs," &
            "@ValorCredito, @ValorTotalTributos, @Usuario" & "); SELECT SCOPE_IDENTITY()", conn)
        ' @ID is written to NfsID, which ties the log row to the note it copies.
        Parametro(cmd, "@ID", ID)
        Parametro(cmd, "@NumeroNfs", NumeroNfs)
        Parametro(cmd, "@CodigoVerificacao", CodigoVerificacao)
        Parametro(cmd, "@Competencia", Competencia)
        Parametro(cmd, "@NumeroNfsSubstituida", NumeroNfsSubstituida)
        Parametro(cmd, "@DataEmissaoNfs", DataEmissaoNfs)
        Parametro(cmd, "@PrestadorCpfCnpj", PrestadorCpfCnpj)
        Parametro(cmd, "@PrestadorRazaoSocial", PrestadorRazaoSocial)
        Parametro(cmd, "@PrestadorNomeFantasia", PrestadorNomeFantasia)
        Parametro(cmd, "@PrestadorEndereco", PrestadorEndereco)
        Parametro(cmd, "@PrestadorEnderecoNumero", PrestadorEnderecoNumero)
        Parametro(cmd, "@PrestadorEnderecoComplemento", PrestadorEnderecoComplemento)
        Parametro(cmd, "@PrestadorEnderecoBairro", PrestadorEnderecoBairro)
        Parametro(cmd, "@PrestadorEnderecoCidade", PrestadorEnderecoCidade)
        Parametro(cmd, "@PrestadorEnderecoUF", PrestadorEnderecoUF)
        Parametro(cmd, "@PrestadorEnderecoCep", PrestadorEnderecoCep)
        Parametro(cmd, "@PrestadorEmail", PrestadorEmail)
        Parametro(cmd, "@PrestadorTelefone", PrestadorTelefone)
        Parametro(cmd, "@PrestadorInscricaoEstadual", PrestadorInscricaoEstadual)
        Parametro(cmd, "@PrestadorInscricaoMunicipal", PrestadorInscricaoMunicipal)
        Parametro(cmd, "@TomadorCpfCnpj", TomadorCpfCnpj)
        Parametro(cmd, "@TomadorRazaoSocial", TomadorRazaoSocial)
        Parametro(cmd, "@TomadorInscricaoMunicipal", TomadorInscricaoMunicipal)
        Parametro(cmd, "@TomadorInscricaoEstadual", TomadorInscricaoEstadual)
        Parametro(cmd, "@TomadorEndereco", TomadorEndereco)
        Parametro(cmd, "@TomadorEnderecoNumero", TomadorEnderecoNumero)
        Parametro(cmd, "@TomadorEnderecoComplemento", TomadorEnderecoComplemento)
        Parametro(cmd, "@TomadorEnderecoBairro", TomadorEnderecoBairro)
        Parametro(cmd, "@TomadorEnderecoCidade", TomadorEnderecoCidade)
        Parametro(cmd, "@TomadorEnderecoCidadeCod", TomadorEnderecoCidadeCod)
        Parametro(cmd, "@TomadorEnderecoUF", TomadorEnderecoUF)
        Parametro(cmd, "@TomadorEnderecoCep", TomadorEnderecoCep)
        Parametro(cmd, "@TomadorEmail", TomadorEmail)
        Parametro(cmd, "@TomadorTelefone", TomadorTelefone)
        Parametro(cmd, "@ExigibilidadeIss", ExigibilidadeIss)
        Parametro(cmd, "@NumeroProcesso", NumeroProcesso)
        Parametro(cmd, "@RegimeEspecialTributacao", RegimeEspecialTributacao)
        Parametro(cmd, "@IncentivoFiscal", IncentivoFiscal)
        Parametro(cmd, "@OptanteSimplesNacional", OptanteSimplesNacional)
        Parametro(cmd, "@MunicipioIncidencia", MunicipioIncidencia)
        Parametro(cmd, "@MunicipioIncidenciaCod", MunicipioIncidenciaCod)
        Parametro(cmd, "@MunicipioPrestacaoServico", MunicipioPrestacaoServico)
        Parametro(cmd, "@MunicipioPrestacaoServicoCod", MunicipioPrestacaoServicoCod)
        Parametro(cmd, "@CodigoCnae", CodigoCnae)
        Parametro(cmd, "@ItemListaServico", ItemListaServico)
        Parametro(cmd, "@BaseCalculoPis", BaseCalculoPis)
        Parametro(cmd, "@AliquotaPis", AliquotaPis)
        Parametro(cmd, "@ValorPis", ValorPis)
        Parametro(cmd, "@BaseCalculoCofins", BaseCalculoCofins)
        Parametro(cmd, "@AliquotaCofins", AliquotaCofins)
        Parametro(cmd, "@ValorCofins", ValorCofins)
        Parametro(cmd, "@BaseCalculoInss", BaseCalculoInss)
        Parametro(cmd, "@AliquotaInss", AliquotaInss)
        Parametro(cmd, "@ValorInss", ValorInss)
        Parametro(cmd, "@BaseCalculoIr", BaseCalculoIr)
        Parametro(cmd, "@AliquotaIr", AliquotaIr)
        Parametro(cmd, "@ValorIr", ValorIr)
        Parametro(cmd, "@BaseCalculoCsll", BaseCalculoCsll)
        Parametro(cmd, "@AliquotaCsll", AliquotaCsll)
        Parametro(cmd, "@ValorCsll", ValorCsll)
        Parametro(cmd, "@DescontoIncondicionado", DescontoIncondicionado)
        Parametro(cmd, "@DescontoCondicionado", DescontoCondicionado)
        Parametro(cmd, "@OutrasRetencoes", OutrasRetencoes)
        Parametro(cmd, "@ValorDeducoes", ValorDeducoes)
        Parametro(cmd, "@ValorServicos", ValorServicos)
        Parametro(cmd, "@AliquotaServicos", AliquotaServicos)
        Parametro(cmd, "@ValorIss", ValorIss)
        Parametro(cmd, "@IssRetido", IssRetido)
        Parametro(cmd, "@ValorIssRetido", ValorIssRetido)
        Parametro(cmd, "@ValorRecolher", ValorRecolher)
        Parametro(cmd, "@CodigoObra", CodigoObra)
        Parametro(cmd, "@Art", Art)
        Parametro(cmd, "@OutrasInformacoes", OutrasInformacoes)
        Parametro(cmd, "@DataVencimento", DataVencimento)
        ' BaseCalculo, ValorLiquidoNfs, ValorCredito and ValorTotalTributos are stored as given,
        ' so the log keeps the note's own values rather than recomputing them as AtualizarNfse
        ' does.
        Parametro(cmd, "@BaseCalculo", BaseCalculo)
        Parametro(cmd, "@ValorLiquidoNfs", ValorLiquidoNfs)
        Parametro(cmd, "@ValorCredito", ValorCredito)
        Parametro(cmd, "@ValorTotalTributos", ValorTotalTributos)
        Parametro(cmd, "@Usuario", Usuario)
        ' A catch here, unlike Executar, lets a failed log come back as 0 without an error
        ' reaching the caller. Finally still closes the connection.
        Try
            If conn.State = ConnectionState.Closed Then conn.Open()
            ' SCOPE_IDENTITY returns a decimal, which CInt converts. If it comes back NULL, CInt
            ' raises an error, which is caught and gives 0.
            Return CInt(cmd.ExecuteScalar())
        Catch ex As Exception
            Return 0
        Finally
            conn.Close()
        End Try
    End Function

#End Region

End Class
