' Copies taxpayer records from the legacy underscore-prefixed tables (_Contribuinte,
' _Contribuinte-Endereco, _Contribuinte-Cnae, _Contribuinte-AtividadeEconomica) into the fiscal
' registration, contributor, login log, access-rights, CNAE, provider-item and service tables,
' with one button handler per step. Each handler loads its whole source query into a DataSet, then
' walks the rows and runs parameterized inserts or updates on the shared CadSis.conn, opening it
' when closed and closing it after every command. BuscaIDEstado, BuscaIDCidade and
' VerificaLogradouro turn address text into ids for the registration step. Button33 and Button36
' key on tb_cadastro_fiscal.cadastro, the legacy code that Button32 writes, so Button32 runs
' first.
Imports System.Data.SqlClient
Partial Public Class FrmConversao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Migrates one registration per legacy contributor: each row produces inserts into
    ''' tb_cadastro_fiscal, tb_contribuinte and web_tb_contribuinte_log, followed by an update or
    ''' insert in web_tb_DireitosAcesso. There is no transaction and no Try, so an exception ends
    ''' the loop and leaves the rows already written in place.
    ''' </summary>
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        DeletaDadosUniao()

        'contribuinte fiscal
        Dim contribuinte As Double
        ' Numeric registration type taken from the legacy Tipo text; it stays 0 when no known text
        ' matches.
        Dim contribuinteFiscal As Integer
        Dim contribuinteFiscalUnificado As Integer
        Dim razaoSocial As String = ""
        Dim nomeFantasia As String = ""
        Dim pessoa As String = ""
        Dim dataAbertura As Date
        Dim cpfCnpj As String = ""
        Dim inscricaoEstadual As String = ""
        Dim logradouro As String = ""
        Dim codigoLogradouro As Integer = 0
        Dim numero As String = ""
        Dim complemento As String = ""
        Dim bairro As String = ""
        Dim cidade As String = ""
        Dim cidadeId As Integer = 0
        Dim uf As String = ""
        Dim ufId As Integer = 0
        Dim inscrMunicipal As String = ""
        Dim cep As String = ""
        Dim regimeEmpresa As String = ""
        Dim foraMunicipio As String
        Dim optanteSimples As String = ""
        Dim mei As String = ""
        Dim ativo As String = ""
        Dim cadastroCpf As String = ""
        Dim cadastroCnpj As String = ""
        Dim email As String = ""
        ' Codigo of the previous row, used to skip the extra address rows of a contributor. VB
        ' compares Nothing as equal to an empty string, so a first row with an empty codigo would
        ' also be skipped.
        Dim ultimoCodigo As String = Nothing

        Dim ds As New DataSet()
        ' The inner join drops contributors that have no active address. Ordering by codigo and
        ' then address Tipo puts each contributor's rows together, so the first row kept is the
        ' address whose Tipo sorts lowest. Ativo and DtaCad appear twice in the select list; the
        ' adapter names the second copies Ativo1 and DtaCad1, so row("ativo") and row("DtaCad")
        ' read the _Contribuinte columns.
        Dim sql As String = "SELECT dbo._Contribuinte.Codigo, dbo._Contribuinte.Tipo, dbo._Contribuinte.Tributacao, " &
                            "dbo._Contribuinte.TributacaoAlvara, dbo._Contribuinte.Regime, dbo._Contribuinte.contador, " &
                            "dbo._Contribuinte.Situacao, dbo._Contribuinte.Nome, dbo._Contribuinte.NomeFantasia, " &
                            "dbo._Contribuinte.Email, dbo._Contribuinte.CpfCnpj, dbo._Contribuinte.InscricaoMunicipal, " &
                            "dbo._Contribuinte.Aprovado, dbo._Contribuinte.Simples, dbo._Contribuinte.Mei, " &
                            "dbo._Contribuinte.AdesaoSimples, dbo._Contribuinte.IsentoAlvara, dbo._Contribuinte.DataAbertura, " &
                            "dbo._Contribuinte.DtaEncerramento, dbo._Contribuinte.Ativo, dbo._Contribuinte.DtaCad, " &
                            "dbo._Contribuinte.Obs, dbo._Contribuinte.Nire, dbo._Contribuinte.RegistroProfissional, " &
                            "dbo._Contribuinte.InscricaoEstadual, dbo._Contribuinte.CadastroCevs, dbo._Contribuinte.CapitalRegistrado, " &
                            "dbo._Contribuinte.NumeroFuncionario, dbo._Contribuinte.TamanhoEstabelecimento, dbo._Contribuinte.Avulso, " &
                            "dbo._Contribuinte.ValorAlvara, dbo._Contribuinte.DataExclusaoSimples, dbo._Contribuinte.ChavePrestador, " &
                            "dbo._Contribuinte.NfSemTomador, dbo._Contribuinte.[DataAbertura (1)], dbo._Contribuinte.DataSituacaoCadastral, " &
                            "dbo._Contribuinte.DataBaixa, dbo._Contribuinte.LiberadoCupom, dbo.[_Contribuinte-Endereco].Tipo AS tipo_endereco, " &
                            "dbo.[_Contribuinte-Endereco].Cep, dbo.[_Contribuinte-Endereco].cidade, dbo.[_Contribuinte-Endereco].uf, " &
                            "dbo.[_Contribuinte-Endereco].Logradouro, dbo.[_Contribuinte-Endereco].Numero, dbo.[_Contribuinte-Endereco].Bairro, " &
                            "dbo.[_Contribuinte-Endereco].Complemento, dbo.[_Contribuinte-Endereco].Ativo, dbo.[_Contribuinte-Endereco].DtaCad, " &
                            "dbo.[_Contribuinte-Endereco].Obs " &
                            "FROM dbo._Contribuinte " &
                            "INNER JOIN dbo.[_Contribuinte-Endereco] ON dbo._Contribuinte.Codigo = dbo.[_Contribuinte-Endereco].CodigoContribuinte " &
                            "WHERE dbo.[_Contribuinte-Endereco].ativo = 1 " &
                            "ORDER BY codigo, [_Contribuinte-Endereco].Tipo"


        Dim da As New SqlDataAdapter(sql, CadSis.conn)
        ' The whole result is loaded into memory before any insert, so rows written during the
        ' loop cannot affect what is read.
        da.Fill(ds)

        For Each row As DataRow In ds.Tables(0).Rows
            ' Any second or later address row of the same codigo is skipped, giving one
            ' registration per contributor.
            If row("codigo").ToString = ultimoCodigo Then Continue For
            ultimoCodigo = row("codigo").ToString
            ' The codigo text is converted implicitly to Double; a non-numeric codigo throws and
            ' stops the migration at this row.
            contribuinte = row("codigo").ToString
            contribuinteFiscal = 0

            ' Each test is an exact, accent-sensitive match, and at most one can succeed. Example:
            ' "Comércio" gives 4, while "Comercio" without the accent leaves 0.
            If row("tipo").ToString = "Prestador de Serviço" Then
                contribuinteFiscal = 1
            End If
            If row("tipo").ToString = "Avulso" Then
                contribuinteFiscal = 2
            End If
            If row("tipo").ToString = "Cartório" Then
                contribuinteFiscal = 3
            End If
            If row("tipo").ToString = "Comércio" Then
                contribuinteFiscal = 4
            End If
            If row("tipo").ToString = "Indústria" Then
                contribuinteFiscal = 5
            End If
            If row("tipo").ToString = "Instituição Religiosa" Then
                contribuinteFiscal = 6
            End If
            If row("tipo").ToString = "Órgão Público" Then
                contribuinteFiscal = 7
            End If
            If row("tipo").ToString = "Substituto Tributário" Then
                contribuinteFiscal = 8
            End If

            ' Unified contributor code, offset by 1000 from the legacy code (legacy 57 becomes
            ' 1057). It is used as tb_contribuinte.codigo and as the log and registration
            ' contributor, while tb_cadastro_fiscal.cadastro keeps the raw legacy code.
            contribuinteFiscalUnificado = contribuinte + 1000

            razaoSocial = row("nome").ToString
            nomeFantasia = row("NomeFantasia").ToString
            ' Only a value of exactly 14 characters counts as a legal entity. "12345678000199"
            ' gives "J"; an 11-digit CPF, or a CNPJ formatted with punctuation (18 characters),
            ' gives "F".
            If Len(row("cpfcnpj")) = 14 Then
                pessoa = "J"
            Else
                pessoa = "F"
            End If
            ' The opening date is taken from the registration timestamp DtaCad, not from the
            ' DataAbertura column. Its text is cut to 10 characters and converted under the
            ' current culture, so "15/03/2019 10:22:00" becomes "15/03/2019". A value that does
            ' not parse throws.
            dataAbertura = Mid(row("DtaCad"), 1, 10)
            cpfCnpj = row("cpfcnpj").ToString
            inscricaoEstadual = row("InscricaoEstadual").ToString

            logradouro = row("Logradouro").ToString
            ' Returns the street's code, creating a tb_logradouro row when the name is new. The
            ' tb_contribuinte insert below stores the street text itself, not this code.
            codigoLogradouro = VerificaLogradouro(logradouro)
            numero = row("numero").ToString
            bairro = row("bairro").ToString
            complemento = row("complemento").ToString
            uf = row("uf").ToString
            ' The state id must be resolved first because the city lookup filters on it. Either
            ' helper returns 0 when nothing matches.
            ufId = BuscaIDEstado(uf)
            cidade = row("cidade").ToString
            ' Accents are stripped before the lookup, so it compares against CidNome in
            ' accent-free form.
            cidade = RemoveAcentos(cidade)
            cidadeId = BuscaIDCidade(ufId, cidade)
            cep = row("cep").ToString
            inscrMunicipal = row("InscricaoMunicipal").ToString

            ' Maps the legacy regime text to AUTONOMO, MEI or OUTROS. Any other regime, including
            ' "Simples Nacional" and "Outra cidade", falls to OUTROS.
            If row("regime").ToString = "Autônomo" Then
                regimeEmpresa = "AUTONOMO"
            Else
                If row("regime").ToString = "Empreendedor individual" Then
                    regimeEmpresa = "MEI"
                Else
                    regimeEmpresa = "OUTROS"
                End If
            End If
            ' A mei flag of 1 overrides the mapping above. Example: regime "Simples Nacional" with
            ' mei = 1 gives regime "MEI" and, below, optante_simples "S".
            If row("mei").ToString = 1 Then
                regimeEmpresa = "MEI"
            End If
            If row("regime").ToString = "Outra cidade" Then
                foraMunicipio = "S"
            Else
                foraMunicipio = ""
            End If
            ' Or evaluates both sides. Either the regime text or a simples flag of 1 marks the
            ' contributor as a Simples option holder.
            If row("regime").ToString = "Simples Nacional" Or row("simples").ToString = 1 Then
                optanteSimples = "S"
            Else
                optanteSimples = ""
            End If
            ' Despite its name, this variable holds the AdesaoSimples text, which later goes to
            ' data_mei_simples.
            If row("adesaosimples").ToString <> "" Then
                mei = row("adesaosimples").ToString
            Else
                mei = ""
            End If
            ' The contributor's active flag is written to notaeletronica as "Sim" or "Não".
            If row("ativo").ToString = 1 Then
                ativo = "Sim"
            Else
                ativo = "Não"
            End If
            email = row("email").ToString

            ' tb_cadastro_fiscal gets the legacy code as cadastro and the +1000 code as
            ' contribuinte; the two CNAE buttons later look it up by cadastro.
            Dim sqlcomm As New SqlClient.SqlCommand("", CadSis.conn)
            sqlcomm.CommandText = "insert into tb_cadastro_fiscal(cadastro,contribuinte,razaosocial,nomefantasia,pessoa,data_abertura,cpfcnpj,inscr_estadual,logradouro,numero,bairro," &
                                  "complemento,cidade,uf,cep,inscr_municipal,regime,notaeletronica,data_mei_simples,cod_tipocadastro,fora_municipio,optante_simples) " &
                                  "values (@cadastro,@contribuinte,@razaosocial,@nomefantasia,@pessoa,@data_abertura,@cpfcnpj,@inscr_estadual,@logradouro,@numero," &
                                  "@bairro,@complemento,@cidade,@uf,@cep,@inscr_municipal,@regime,@notaeletronica,@data_mei_simples,@cod_tipocadastro,@fora_municipio,@optante_simples)"

            sqlcomm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = contribuinte
            sqlcomm.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinteFiscalUnificado
            sqlcomm.Parameters.Add("@razaosocial", SqlDbType.VarChar, 200).Value = razaoSocial
            sqlcomm.Parameters.Add("@nomefantasia", SqlDbType.VarChar, 200).Value = nomeFantasia
            sqlcomm.Parameters.Add("@pessoa", SqlDbType.VarChar, 20).Value = pessoa
            sqlcomm.Parameters.Add("@data_abertura", SqlDbType.Date).Value = dataAbertura
            sqlcomm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfCnpj
            sqlcomm.Parameters.Add("@inscr_estadual", SqlDbType.VarChar, 20).Value = inscricaoEstadual
            sqlcomm.Parameters.Add("@logradouro", SqlDbType.Int).Value = codigoLogradouro
            sqlcomm.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            sqlcomm.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
            sqlcomm.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
            sqlcomm.Parameters.Add("@cidade", SqlDbType.Int).Value = cidadeId
            sqlcomm.Parameters.Add("@uf", SqlDbType.Int).Value = ufId
            sqlcomm.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
            sqlcomm.Parameters.Add("@inscr_municipal", SqlDbType.VarChar, 20).Value = inscrMunicipal
            sqlcomm.Parameters.Add("@regime", SqlDbType.VarChar, 55).Value = regimeEmpresa
            sqlcomm.Parameters.Add("@notaeletronica", SqlDbType.VarChar, 3).Value = ativo
            If mei <> "" Then
                ' The adhesion text is converted to a date when the parameter is sent. Empty text
                ' is stored as NULL instead.
                sqlcomm.Parameters.Add("@data_mei_simples", SqlDbType.Date).Value = mei
            Else
                sqlcomm.Parameters.Add("@data_mei_simples", SqlDbType.Date).Value = System.DBNull.Value
            End If
            sqlcomm.Parameters.Add("@cod_tipocadastro", SqlDbType.Int).Value = contribuinteFiscal
            sqlcomm.Parameters.Add("@fora_municipio", SqlDbType.VarChar, 1).Value = foraMunicipio
            sqlcomm.Parameters.Add("@optante_simples", SqlDbType.VarChar, 1).Value = optanteSimples
            ' Opens only if closed and closes right after the command, so every row opens and
            ' closes the shared connection several times.
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlcomm.ExecuteNonQuery()
            sqlcomm = Nothing
            CadSis.conn.Close()

            ' The same document number goes into exactly one of the cpf and cnpj columns, chosen
            ' by the 14-character test above.
            If pessoa = "F" Then
                cadastroCpf = cpfCnpj
                cadastroCnpj = ""
            Else
                cadastroCnpj = cpfCnpj
                cadastroCpf = ""
            End If

            Dim sqlcommCPF As New SqlClient.SqlCommand("", CadSis.conn)
            ' Creates the contributor's login record, always typed "Tomador".
            sqlcommCPF.CommandText = "insert into tb_contribuinte(codigo,nome,cpf,cnpj,logradouro,numero,bairro,complemento,cidade,uf,cep,pessoa,email,senha,tipo_contribuinte) " &
                                         " values (@codigo,@nome,@cpf,@cnpj,@logradouro,@numero,@bairro,@complemento,@cidade,@uf,@cep,@pessoa,@email,@senha,@tipo_contribuinte)"
            sqlcommCPF.Parameters.Add("@codigo", SqlDbType.Int).Value = contribuinteFiscalUnificado
            sqlcommCPF.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = razaoSocial
            sqlcommCPF.Parameters.Add("@cpf", SqlDbType.VarChar, 14).Value = cadastroCpf
            sqlcommCPF.Parameters.Add("@cnpj", SqlDbType.VarChar, 14).Value = cadastroCnpj
            sqlcommCPF.Parameters.Add("@logradouro", SqlDbType.VarChar, 200).Value = logradouro
            sqlcommCPF.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            sqlcommCPF.Parameters.Add("@bairro", SqlDbType.VarChar, 200).Value = bairro
            sqlcommCPF.Parameters.Add("@complemento", SqlDbType.VarChar, 200).Value = complemento
            sqlcommCPF.Parameters.Add("@cidade", SqlDbType.Int).Value = cidadeId
            sqlcommCPF.Parameters.Add("@uf", SqlDbType.Int).Value = ufId
            sqlcommCPF.Parameters.Add("@cep", SqlDbType.VarChar, 9).Value = cep
            sqlcommCPF.Parameters.Add("@pessoa", SqlDbType.VarChar, 1).Value = pessoa
            sqlcommCPF.Parameters.Add("@email", SqlDbType.VarChar, 200).Value = email
            ' The initial password is the first four characters of the document: "12345678000199"
            ' gives "1234". The log insert below records the same value.
            sqlcommCPF.Parameters.Add("@senha", SqlDbType.VarChar, 20).Value = Mid(cpfCnpj, 1, 4)
            sqlcommCPF.Parameters.Add("@tipo_contribuinte", SqlDbType.VarChar, 30).Value = "Tomador"
            ' Opened without a state check; this relies on the Close after the registration
            ' insert. An already open connection would make Open throw.
            CadSis.conn.Open()
            sqlcommCPF.ExecuteNonQuery()
            sqlcommCPF = Nothing
            CadSis.conn.Close()

            ' The log row carries a fixed marker in the ip column and the current local time,
            ' identifying it as written by this conversion.
            Dim sqlcommlog As New SqlClient.SqlCommand("", CadSis.conn)
            sqlcommlog.CommandText = "insert into web_tb_contribuinte_log(contribuinte,senha,ip,data) values (@contribuinte,@senha,@ip,@data)"
            sqlcommlog.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinteFiscalUnificado
            sqlcommlog.Parameters.Add("@senha", SqlDbType.VarChar, 20).Value = Mid(cpfCnpj, 1, 4)
            sqlcommlog.Parameters.Add("@ip", SqlDbType.VarChar, 50).Value = "conversão bw"
            sqlcommlog.Parameters.Add("@data", SqlDbType.DateTime).Value = Now
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlcommlog.ExecuteNonQuery()
            sqlcommlog = Nothing
            CadSis.conn.Close()

            'grava direitos de acesso
            Dim comandoDireito As String = ""
            Dim sqlcommCount As New SqlClient.SqlCommand("", CadSis.conn)
            Dim qtd As Integer = 0
            ' Counts existing rights rows for the document to choose between an update and an
            ' insert, so a repeated document never gets a second rights row from this step.
            sqlcommCount.CommandText = "Select count(*) from web_tb_DireitosAcesso where cpfcnpj = @cpfcnpj"
            sqlcommCount.Parameters.Add("@cpfcnpj", SqlDbType.VarChar, 14).Value = cpfCnpj
            sqlcommCount.Connection = CadSis.conn
            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            ' ExecuteScalar returns the count as an Object; it is converted implicitly to Integer.
            qtd = sqlcommCount.ExecuteScalar
            CadSis.conn.Close()
            If qtd > 0 Then
                ' An existing row only gets Escrituracao and NotaFiscal set to 1; its other flags
                ' are left unchanged.
                comandoDireito = "update web_tb_DireitosAcesso set escrituracao = 1,NotaFiscal=1 where cpfcnpj=@wcpfcnpj"
            Else
                ' A new row grants Escrituracao and NotaFiscal, denies ITBI,
                ' EscrituracaoFinanceira and Web, and records the logged-in user as authorizer.
                comandoDireito = "insert into web_tb_DireitosAcesso(CPFCNPJ,IDUsuarioAutorizador,ITBI,Escrituracao,EscrituracaoFinanceira,NotaFiscal,Web) " &
                    "values (@wcpfcnpj,@usuario,0,1,0,1,0)"
            End If
            Dim sqlcommDireito As New SqlClient.SqlCommand("", CadSis.conn)
            sqlcommDireito.CommandText = comandoDireito
            sqlcommDireito.Parameters.Add("@wcpfcnpj", SqlDbType.VarChar, 14).Value = cpfCnpj
            ' Both parameters are added in either case; the update text references only @wcpfcnpj.
            sqlcommDireito.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario
            CadSis.conn.Open()
            sqlcommDireito.ExecuteNonQuery()
            sqlcommDireito = Nothing
            CadSis.conn.Close()

            ' Processes pending window messages between rows so the form keeps repainting during a
            ' long run.
            My.Application.DoEvents()
        Next

        MsgBox("fim")

    End Sub
    ''' <summary>
    ''' Returns the state id for an abbreviation, or 0 when no row matches (Rows(0) throws and the
    ''' Catch handles it), when the id is null, or on any other error. It has no declared return
    ''' type, so callers receive an Object holding an Integer.
    ''' </summary>
    Function BuscaIDEstado(uf As String)
        Try
            Dim res As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select estadoID from tb_estados where estadosigla = @uf", CadSis.conn)
            da.SelectCommand.Parameters.Add("@uf", SqlDbType.VarChar).Value = uf
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("estadoID")) Then
                ' The id goes through text and back into the Integer by implicit conversion.
                res = row("estadoID").ToString
            End If
            Return res
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the city id for an exact match on state id and name, or 0 when none is found or an
    ''' error occurs. With a state id of 0 from a failed state lookup, the query is still run,
    ''' filtering on EstadoID 0.
    ''' </summary>
    Function BuscaIDCidade(uf As Integer, cidade As String)
        Try
            Dim res As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select cidadeID from tb_cidades where EstadoID = @uf and CidNome=@cidade", CadSis.conn)
            da.SelectCommand.Parameters.Add("@uf", SqlDbType.Int).Value = uf
            da.SelectCommand.Parameters.Add("@cidade", SqlDbType.VarChar).Value = cidade
            da.Fill(ds)
            ' Only the first match is used if several cities share a name within the state.
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row("CidadeID")) Then
                res = row("CidadeID").ToString
            End If
            Return res
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns the code of the street with this exact name among rows with a null dt_exclusao. When
    ''' none exists, it inserts one with the next code and returns that code. On any error it shows
    ''' the message and returns "0", which the caller converts to 0.
    ''' </summary>
    Function VerificaLogradouro(descricao As String)
        Try
            Dim retornoId As Integer = 0
            ' Created up front but used only when the street is new, first for the max query and
            ' then for the insert.
            Dim sqlComm As New SqlClient.SqlCommand("", CadSis.conn)
            Dim ds As New DataSet

            Dim da As New SqlDataAdapter("Select * from tb_logradouro where nome = @descricao and dt_exclusao is null", CadSis.conn)
            da.SelectCommand.Parameters.Add("@descricao", SqlDbType.VarChar).Value = descricao
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                retornoId = row("codigo").ToString
            Else
                sqlComm.CommandText = "Select max(codigo) from tb_logradouro"
                sqlComm.Connection = CadSis.conn
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                ' The next code is the current maximum plus one: a maximum of 120 gives 121. The
                ' max is read and the insert is run under separate opens of the connection.
                retornoId = sqlComm.ExecuteScalar + 1
                CadSis.conn.Close()

                ' Without a column list, the three values are matched to the table's columns by
                ' position. The type is always stored empty.
                sqlComm.CommandText = "INSERT INTO tb_logradouro VALUES (@codigo,@tipo,@nome)"
                sqlComm.Parameters.Add("@codigo", SqlDbType.Int).Value = retornoId
                sqlComm.Parameters.Add("@tipo", SqlDbType.VarChar, 50).Value = ""
                sqlComm.Parameters.Add("@nome", SqlDbType.VarChar, 150).Value = descricao
                If CadSis.conn.State = ConnectionState.Closed Then
                    CadSis.conn.Open()
                End If
                sqlComm.ExecuteNonQuery()
                CadSis.conn.Close()
            End If


            Return retornoId
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Links each active legacy CNAE entry to its registration. It matches the entry's Nome text
    ''' against tb_cnae_fiscal.descricao to find the CNAE code.
    ''' </summary>
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        DeletaDadosUniaoCNAE()
        'vincula cnae

        Dim contribuinteFiscal As Double = 0
        Dim cnaeCodigo As String = ""
        Dim ds As New DataSet()
        ' Because WHERE tests len(codigo) > 5, entries whose Nome finds no description get a null
        ' codigo and are dropped, so the LEFT JOIN keeps only matched rows. If a description
        ' occurs more than once in tb_cnae_fiscal, one legacy entry yields several links.
        Dim sql As String =
            "SELECT dbo.[_Contribuinte-Cnae].CodigoContribuinte, dbo.[_Contribuinte-Cnae].contribuinte, " &
            "dbo.[_Contribuinte-Cnae].CpfCnpj, dbo.[_Contribuinte-Cnae].Nome, dbo.[_Contribuinte-Cnae].Principal, " &
            "dbo.[_Contribuinte-Cnae].Ativo, dbo.[_Contribuinte-Cnae].DtaCad, dbo.[_Contribuinte-Cnae].Obs, " &
            "dbo.tb_cnae_fiscal.codigo " &
            "FROM dbo.[_Contribuinte-Cnae] " &
            "LEFT JOIN dbo.tb_cnae_fiscal ON dbo.[_Contribuinte-Cnae].Nome = dbo.tb_cnae_fiscal.descricao " &
            "WHERE len(codigo) > 5 and ativo=1 ORDER BY CodigoContribuinte"

        Dim da As New SqlDataAdapter(sql, CadSis.conn)
        da.Fill(ds)

        For Each row As DataRow In ds.Tables(0).Rows
            ' The raw legacy code is used, without the +1000 offset, so it matches
            ' tb_cadastro_fiscal.cadastro as written by Button32.
            contribuinteFiscal = row("CodigoContribuinte").ToString
            cnaeCodigo = row("codigo").ToString

            Dim sqlcomm As New SqlClient.SqlCommand("", CadSis.conn)
            sqlcomm.CommandText = "insert into tb_cadastro_fiscal_cnae(cadastro,cnae) values (@cadastro,@cnae)"

            sqlcomm.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = contribuinteFiscal
            ' Without a size, the parameter's length is taken from the value being sent.
            sqlcomm.Parameters.Add("@cnae", SqlDbType.VarChar).Value = cnaeCodigo

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlcomm.ExecuteNonQuery()
            sqlcomm = Nothing
            CadSis.conn.Close()
            My.Application.DoEvents()
        Next
        MsgBox("fim")

    End Sub

    ''' <summary>
    ''' Copies each active legacy activity into tb_itens_prestador, keyed by the document number
    ''' rather than the contributor code. Each row is stamped with today's date and the logged-in
    ''' user. No delete routine is called here, so running it again inserts every row again unless
    ''' the table rejects duplicates.
    ''' </summary>
    Private Sub Button34_Click(sender As Object, e As EventArgs) Handles Button34.Click
        Dim cpfcnpj As String = ""
        Dim item As String = ""
        Dim nome As String = ""
        'vincula atividades de serviço
        Dim ds As New DataSet()
        Dim sql As String =
            "select * from [_Contribuinte-AtividadeEconomica] where ativo = 1 " &
            "order by CodigoContribuinte,Item"

        Dim da As New SqlDataAdapter(sql, CadSis.conn)
        da.Fill(ds)

        For Each row As DataRow In ds.Tables(0).Rows
            cpfcnpj = row("cpfcnpj").ToString
            item = row("item").ToString
            nome = row("nome").ToString
            Dim sqlcomm As New SqlClient.SqlCommand("", CadSis.conn)
            sqlcomm.CommandText = "insert into tb_itens_prestador(cpfcnpj,item,data_inclusao,usuario) " &
                                  "values(@cpfcnpj,@item,@data_inclusao,@usuario)"
            sqlcomm.Parameters.Add("@cpfcnpj", SqlDbType.VarChar).Value = cpfcnpj
            sqlcomm.Parameters.Add("@item", SqlDbType.VarChar).Value = item
            sqlcomm.Parameters.Add("@data_inclusao", SqlDbType.Date).Value = Now.Date
            sqlcomm.Parameters.Add("@usuario", SqlDbType.Int).Value = CadSis.WkCodUsuario


            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlcomm.ExecuteNonQuery()
            sqlcomm = Nothing
            CadSis.conn.Close()
            My.Application.DoEvents()
        Next
        MsgBox("fim")

    End Sub

    ''' <summary>
    ''' Creates one web_tb_Servico entry for each distinct active (item, nome) pair. The item text
    ''' fills grupo, subitemlista and lei_municipal, while aliquota and issretido are fixed at 0 and
    ''' exercicio at 2022. An item that appears with two different names produces two service rows
    ''' with the same item.
    ''' </summary>
    Private Sub Button35_Click(sender As Object, e As EventArgs) Handles Button35.Click
        Dim cpfcnpj As String = ""
        Dim item As String = ""
        Dim nome As String = ""
        'vincula atividades de serviço
        Dim ds As New DataSet()
        Dim sql As String =
            "select distinct item,nome from [_Contribuinte-AtividadeEconomica] where ativo = 1"

        Dim da As New SqlDataAdapter(sql, CadSis.conn)
        da.Fill(ds)

        For Each row As DataRow In ds.Tables(0).Rows
            item = row("item").ToString
            nome = row("nome").ToString
            Dim sqlcomm As New SqlClient.SqlCommand("", CadSis.conn)
            sqlcomm.CommandText = "insert into web_tb_Servico(grupo,subitemlista,descitemlista,aliquota,exercicio,issretido,lei_municipal) " &
                                  "values(@ITEM,@ITEM,@DESCRICAO,0,2022,0,@LEI)"

            sqlcomm.Parameters.Add("@ITEM", SqlDbType.VarChar).Value = item
            sqlcomm.Parameters.Add("@DESCRICAO", SqlDbType.VarChar, 1024).Value = nome
            sqlcomm.Parameters.Add("@LEI", SqlDbType.VarChar).Value = item

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlcomm.ExecuteNonQuery()
            sqlcomm = Nothing
            CadSis.conn.Close()
            My.Application.DoEvents()
        Next
        MsgBox("fim")

    End Sub

    ''' <summary>
    ''' Stores each contributor's principal CNAE description text, not its code, in
    ''' atividade_principal. The variable cnaeCodigo holds that description. Rows whose cadastro is
    ''' absent from tb_cadastro_fiscal update nothing.
    ''' </summary>
    Private Sub Button36_Click(sender As Object, e As EventArgs) Handles Button36.Click
        Dim contribuinteFiscal As Double = 0
        Dim cnaeCodigo As String = ""
        Dim ds As New DataSet()
        ' A contributor with several active principal entries is updated once per entry. With no
        ' ORDER BY, which description is written last, and so kept, is not determined.
        Dim sql As String = "select CodigoContribuinte,nome from [_Contribuinte-Cnae] where principal=1 and ativo=1"

        Dim da As New SqlDataAdapter(sql, CadSis.conn)
        da.Fill(ds)

        For Each row As DataRow In ds.Tables(0).Rows
            contribuinteFiscal = row("CodigoContribuinte").ToString
            cnaeCodigo = row("nome").ToString

            Dim sqlcomm As New SqlClient.SqlCommand("", CadSis.conn)


            sqlcomm.CommandText = "update tb_cadastro_fiscal set atividade_principal=@atividade where cadastro=@cadastro"

            sqlcomm.Parameters.Add("@atividade", SqlDbType.VarChar, 255).Value = cnaeCodigo
            ' The legacy code is sent as Int, while Button32 inserted cadastro as BigInt.
            sqlcomm.Parameters.Add("@cadastro", SqlDbType.Int).Value = contribuinteFiscal

            If CadSis.conn.State = ConnectionState.Closed Then
                CadSis.conn.Open()
            End If
            sqlcomm.ExecuteNonQuery()
            sqlcomm = Nothing
            CadSis.conn.Close()
            My.Application.DoEvents()

        Next
        MsgBox("fim")
    End Sub

End Class
