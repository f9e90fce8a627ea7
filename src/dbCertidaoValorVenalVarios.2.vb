' Issues property value certificates in batch for a range of property registration numbers, and
' supports the form that lists, loads, clears and deletes them. Gravar walks the range one number
' at a time. BuscaDadosIptu resets and refills the class-level fields from the tax register row
' for that number, codigoautomatico picks the next certificate number for the year, and a row is
' inserted from those fields, with fIdentity reading the new id. All queries share the connection
' conn, opening it when it is closed and closing it afterwards. Form controls are read and written
' directly, so the starting-number box must be empty when Gravar begins for the first number to
' land there; Limpar empties it.
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Public Class dbCertidaoValorVenalVarios
    ''' <summary>
    ''' Class-level fields hold the data of the property being processed. BuscaDadosIptu fills them
    ''' and Gravar copies them into the insert, so they are meaningful only between those two calls
    ''' for one registration number.
    ''' </summary>
    Dim TxtContribuinte As String = ""
    Dim TxtNomeContribuinte As String = ""
    Dim TxtEnderecoImovel As String = ""
    Dim TxtNumero As String = ""
    Dim TxtBairro As String = ""
    Dim TxtCep As String = ""
    Dim TxtCidade As String = ""
    Dim TxtUf As String = ""
    Dim TxtLocalizacao As String = ""
    Dim TxtInscricao_Municipal As String = ""
    Dim TxtRegistro_Cartorio As String = ""
    Dim TxtDataAbertura As String = ""
    Dim TxtDadosAdicionais As String = ""
    Dim TxtValorVTerritorial As Decimal = "0,00"
    Dim TxtValorVPredial As Decimal = "0,00"
    Dim TxtValorVenalTotal As Decimal = "0,00"

    Dim TxtQuadra As String = ""
    Dim TxtLote As String = ""
    Dim TxtTerreno As Decimal = "0,00"
    Dim TxtEdificacao As Decimal = "0,00"
    Dim TxtTestadaPrincipal As Decimal = "0,00"
    ''' <summary>
    ''' Called at the start of every BuscaDadosIptu. Columns copied only when not null, such as
    ''' data_construcao and codigo_logradouro, would otherwise keep the previous property's values
    ''' and be written into the next certificate.
    ''' </summary>
    Sub LimparDados()
        TxtContribuinte = ""
        TxtNomeContribuinte = ""
        TxtEnderecoImovel = ""
        TxtNumero = ""
        TxtBairro = ""
        TxtCep = ""
        TxtCidade = ""
        TxtUf = ""
        TxtLocalizacao = ""
        TxtInscricao_Municipal = ""
        TxtRegistro_Cartorio = ""
        TxtDataAbertura = ""
        TxtDadosAdicionais = ""
        TxtValorVTerritorial = 0
        TxtValorVPredial = 0
        TxtValorVenalTotal = 0
        TxtQuadra = ""
        TxtLote = ""
        TxtTerreno = 0
        TxtEdificacao = 0
        TxtTestadaPrincipal = 0
    End Sub
    ''' <summary>
    ''' Numbers restart at 1 for each exercicio. Gravar calls this once per inserted row, after the
    ''' previous insert is stored, so a batch gets consecutive numbers.
    ''' </summary>
    Function codigoautomatico(ByVal exercicio As Integer)
        Try
            Dim CmdCont As New SqlCommand("", conn)
            Dim newcod As Integer
            Dim wktipo As Integer
            ' The count check comes first because max over a year with no rows gives NULL, and the
            ' +1 below cannot be applied to it. With certificates 1 to 7 in the year, the result
            ' is 8. Any exception is passed on to the caller.
            CmdCont.CommandText = "Select count(*) from tb_certidao_valorvenal where exercicio = " & exercicio & ""
            CmdCont.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            wktipo = CInt(CmdCont.ExecuteScalar)
            conn.Close()
            If wktipo > 0 Then
                CmdCont.CommandText = "Select max(nr_certidao) from tb_certidao_valorvenal where exercicio = " & exercicio & ""
                CmdCont.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                newcod = CInt(CmdCont.ExecuteScalar + 1)
                conn.Close()
                Return newcod
            Else
                Return 1
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Resets the form for a new batch. The year and base year go back to WkExercicio, and validity
    ''' is set one month after the emission date.
    ''' </summary>
    Sub Limpar()
        FrmCertidaoValorVenalVarios.TxtCertidaoFin.Text = ""
        FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = ""
        FrmCertidaoValorVenalVarios.TxtExercicio.Text = WkExercicio
        FrmCertidaoValorVenalVarios.TxtNr_Certidao.Text = ""
        FrmCertidaoValorVenalVarios.TxtCod_Contrib_Requerente.Text = ""
        FrmCertidaoValorVenalVarios.TxtDataEmissao.Text = Now
        ' AddMonths keeps the day of month but clamps it to the target month's length, so an
        ' emission on the 31st followed by a 30-day month expires on the 30th. Only the date part
        ' is used, so the time from Now is dropped.
        FrmCertidaoValorVenalVarios.TxtValidade.Text = CDate(FrmCertidaoValorVenalVarios.TxtDataEmissao.Value.Date).AddMonths(1)
        FrmCertidaoValorVenalVarios.CmbContribuinte.SelectedValue = -1
        FrmCertidaoValorVenalVarios.CmbContribuinteCons.SelectedValue = -1
        FrmCertidaoValorVenalVarios.TxtCadastro.Text = ""
        FrmCertidaoValorVenalVarios.TxtCadastroFinal.Text = ""
        FrmCertidaoValorVenalVarios.TxtExercicio_Base.Text = WkExercicio
    End Sub
    ''' <summary>
    ''' Works as an existence check. It returns an empty text when a contributor with that code
    ''' exists and "Erro" when none does, because Rows(0) on an empty table throws and the Catch
    ''' turns that into the error text.
    ''' </summary>
    Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            zdata.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            zdata.Fill(zdataset)
            Dim zg As DataTableReader
            zg = zdataset.Tables(0).CreateDataReader
            Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the id of the first certificate inserted, or 0 when no registration number from
    ''' cadastro to cadastrofinal has a register row for exercicio, which includes the case where
    ''' cadastro is greater than cadastrofinal. Numbers without a row are skipped silently. For
    ''' example, the range 100 to 103 where 101 has no row inserts three certificates: 100's number
    ''' goes to the starting box, and 103's number ends in the final box.
    ''' </summary>
    Function Gravar(ByVal exercicio As Integer, ByVal contribuinte_requerente As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal cadastrofinal As Double, ByVal data_emissao As Date, ByVal data_validade As Date, ByVal protocolo As String, ByVal exercicio_base As Integer)
        Dim wkid As Double = 0
        Dim conta As Integer = 0
        Dim wgravar As Double
        Dim WkNrCertidao As Double = 0
        Dim isiptu As String = ""
        Dim i As Double = 0

        i = cadastro
        While i <= cadastrofinal
            ' The register is read for exercicio, not exercicio_base; exercicio_base is only
            ' stored on the certificate.
            isiptu = BuscaDadosIptu(exercicio, i)
            If isiptu = "N" Then
                i += 1
            Else
                WkNrCertidao = codigoautomatico(exercicio)
                ' An empty starting box marks the first certificate of the batch. Every later one
                ' overwrites the final box, leaving the last number there. If the starting box
                ' already holds text, all numbers go to the final box.
                If FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = "" Then
                    FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = WkNrCertidao
                Else
                    FrmCertidaoValorVenalVarios.TxtCertidaoFin.Text = WkNrCertidao
                End If

                Dim xsql As New SqlCommand("", conn)

                xsql.CommandText = "INSERT INTO tb_certidao_valorvenal(exercicio,nr_certidao,contribuinte_requerente,sistema,contribuinte," & _
                "cadastro,data_emissao,data_validade,protocolo,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal," & _
                "data_abertura,dados_adicionais,valor_venal_predial,valor_venal_territorial,valor_venal_total,registro_cartorio," & _
                "quadra,lote_escritura,terreno,edificacao,testada_principal,geracao,usuario,exercicio_base) values (@exercicio,@nr_certidao,@contribuinte_requerente,@sistema,@contribuinte," & _
                "@cadastro,@data_emissao,@data_validade,@protocolo,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal," & _
                "@data_abertura,@dados_adicionais,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,@registro_cartorio," & _
                "@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,@geracao,@usuario,@exercicio_base)"

                xsql.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                xsql.Parameters.Add("@nr_certidao", SqlDbType.BigInt).Value = WkNrCertidao
                xsql.Parameters.Add("@contribuinte_requerente", SqlDbType.Int).Value = contribuinte_requerente
                xsql.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                xsql.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = i
                xsql.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
                xsql.Parameters.Add("@data_validade", SqlDbType.Date).Value = data_validade
                ' These fields were set by the BuscaDadosIptu call for this same i, so that call
                ' must come first in each pass of the loop.
                xsql.Parameters.Add("@contribuinte", SqlDbType.Int).Value = TxtContribuinte
                xsql.Parameters.Add("@protocolo", SqlDbType.VarChar, 50).Value = protocolo
                xsql.Parameters.Add("@endereco_imovel", SqlDbType.VarChar, 200).Value = TxtEnderecoImovel
                xsql.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = TxtNumero
                xsql.Parameters.Add("@bairro", SqlDbType.VarChar, 100).Value = TxtBairro
                xsql.Parameters.Add("@cep", SqlDbType.VarChar, 10).Value = TxtCep
                xsql.Parameters.Add("@cidade", SqlDbType.VarChar, 150).Value = TxtCidade
                xsql.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = TxtUf
                xsql.Parameters.Add("@localizacao", SqlDbType.VarChar, 200).Value = TxtLocalizacao
                xsql.Parameters.Add("@inscricao_municipal", SqlDbType.VarChar, 50).Value = TxtInscricao_Municipal
                xsql.Parameters.Add("@data_abertura", SqlDbType.VarChar, 10).Value = TxtDataAbertura
                xsql.Parameters.Add("@dados_adicionais", SqlDbType.VarChar, 255).Value = TxtDadosAdicionais
                xsql.Parameters.Add("@valor_venal_predial", SqlDbType.Decimal).Value = TxtValorVPredial
                xsql.Parameters.Add("@valor_venal_territorial", SqlDbType.Decimal).Value = TxtValorVTerritorial
                xsql.Parameters.Add("@valor_venal_total", SqlDbType.Decimal).Value = TxtValorVenalTotal
                xsql.Parameters.Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = TxtRegistro_Cartorio
                xsql.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = TxtQuadra
                xsql.Parameters.Add("@lote_escritura", SqlDbType.VarChar, 10).Value = TxtLote
                xsql.Parameters.Add("@terreno", SqlDbType.Decimal).Value = TxtTerreno
                xsql.Parameters.Add("@edificacao", SqlDbType.Decimal).Value = TxtEdificacao
                xsql.Parameters.Add("@testada_principal", SqlDbType.Decimal).Value = TxtTestadaPrincipal
                xsql.Parameters.Add("@geracao", SqlDbType.DateTime).Value = Now
                xsql.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                xsql.Parameters.Add("@exercicio_base", SqlDbType.Int).Value = exercicio_base

                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If
                ' wgravar first holds the affected row count and is then replaced by the new id
                ' when a row was written. With zero rows it stays 0.
                wgravar = xsql.ExecuteNonQuery
                If wgravar > 0 Then
                    ' fIdentity must run before conn.Close so @@IDENTITY is read on the same open
                    ' session that did the insert.
                    wgravar = fIdentity()
                End If
                conn.Close()
                xsql = Nothing

                ' Only the first id is kept. If fIdentity returned -99 for the first row, that
                ' value is what Gravar returns.
                If wkid = 0 Then
                    wkid = wgravar
                End If
                i += 1
                ' Lets the form repaint and show the updated certificate numbers while a long
                ' range is processed.
                My.Application.DoEvents()
            End If
        End While
        Return wkid
    End Function
    ''' <summary>
    ''' Returns the last identity value generated on conn's session, or -99 when the query fails or
    ''' returns NULL, since Integer.Parse of the empty text from a NULL throws.
    ''' </summary>
    Function fIdentity() As Integer
        Dim retorno As Integer
        Try
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select @@IDENTITY", conn)
            zdata.Fill(zdataset)
            retorno = Integer.Parse(zdataset.Tables(0).Rows(0).Item(0).ToString())
        Catch ex As Exception
            retorno = -99
        End Try
        Return retorno
    End Function
    ''' <summary>
    ''' Binds the contributor combo to contributors without a deletion date, ordered by name,
    ''' showing nome and using codigo as the value. Any error is ignored and the combo stays as it
    ''' was.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim zdata As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim zdataset As New DataSet
            zdata.Fill(zdataset)
            FrmCertidaoValorVenalVarios.CmbContribuinte.DataSource = zdataset.Tables(0).DefaultView
            FrmCertidaoValorVenalVarios.CmbContribuinte.DisplayMember = "nome"
            FrmCertidaoValorVenalVarios.CmbContribuinte.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Returns "S" after loading the property for that year and registration number into the
    ''' fields, and "N" when there is no row or any step throws. Any failure makes Gravar skip the
    ''' number. For example, a NULL contribuinte becomes an empty text, CInt of it throws, and that
    ''' property gets no certificate.
    ''' </summary>
    Function BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            LimparDados()
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            zdata.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            zdata.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            zdata.Fill(zdataset)
            ' Only the first row is used when several match.
            If zdataset.Tables(0).Rows.Count > 0 Then
                Dim zg As DataTableReader
                zg = zdataset.Tables(0).CreateDataReader
                Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
                TxtInscricao_Municipal = zrow("inscricao").ToString
                TxtRegistro_Cartorio = zrow("registro_cartorio").ToString
                ' data_construcao is copied only when present; otherwise the empty text set by
                ' LimparDados stays.
                If Not IsDBNull(zrow("data_construcao")) Then
                    TxtDataAbertura = zrow("data_construcao").ToString
                End If
                TxtContribuinte = zrow("contribuinte").ToString
                TxtNomeContribuinte = BuscaNomeContribuinte(CInt(TxtContribuinte))
                If Not IsDBNull(zrow("codigo_logradouro")) Then
                    ' Street, state and city are stored as codes in the register and turned into
                    ' names here. A NULL code leaves the text empty.
                    TxtEnderecoImovel = BuscaLogradouro(CInt(zrow("codigo_logradouro").ToString))
                End If
                TxtNumero = zrow("numero").ToString
                TxtBairro = zrow("bairro").ToString
                TxtQuadra = zrow("quadra").ToString
                TxtLote = zrow("lote_inscricao").ToString
                If Not IsDBNull(zrow("uf")) Then
                    ' uf holds a state id, which BuscaEstado turns into the state abbreviation.
                    TxtUf = BuscaEstado(CInt(zrow("uf").ToString))
                Else
                    TxtUf = ""
                End If
                If Not IsDBNull(zrow("cidade")) Then
                    TxtCidade = BuscaCidade(CInt(zrow("cidade").ToString))
                Else
                    TxtCidade = ""
                End If
                TxtCep = zrow("cep").ToString
                If IsDBNull(zrow("valor_venal_territorial")) Then
                    TxtValorVTerritorial = 0
                Else
                    TxtValorVTerritorial = CDec(zrow("valor_venal_territorial").ToString)
                End If
                If IsDBNull(zrow("valor_venal_predial")) Then
                    TxtValorVPredial = 0
                Else
                    TxtValorVPredial = CDec(zrow("valor_venal_predial").ToString)
                End If
                ' The total is derived rather than read: a territorial value of 30000 and a
                ' building value of 70000 give 100000. Missing values count as zero.
                TxtValorVenalTotal = TxtValorVTerritorial + TxtValorVPredial
                If IsDBNull(zrow("terreno")) Then
                    TxtTerreno = 0
                Else
                    TxtTerreno = CDec(zrow("terreno").ToString)
                End If
                If IsDBNull(zrow("edificacao")) Then
                    TxtEdificacao = 0
                Else
                    TxtEdificacao = CDec(zrow("edificacao").ToString)
                End If
                If IsDBNull(zrow("testada_imovel")) Then
                    TxtTestadaPrincipal = 0
                Else
                    TxtTestadaPrincipal = CDec(zrow("testada_imovel").ToString)
                End If
                Return "S"
            End If
            Return "N"
        Catch ex As Exception
            Return "N"
        End Try
    End Function
    ''' <summary>
    ''' BuscaNomeContribuinte returns "Erro" when no row matches or the query fails. The street, city
    ''' and state lookups return an empty text then, so no error text is stored in the certificate.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim SRet As String = ""
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            zdata.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            zdata.Fill(zdataset)
            Dim zg As DataTableReader
            zg = zdataset.Tables(0).CreateDataReader
            Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
            If Not IsDBNull(zrow("nome")) Then SRet = zrow("nome").ToString
            Return SRet
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Only streets without a deletion date are found. A deleted or unknown code makes Rows(0)
    ''' throw, and the Catch returns an empty text.
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim SRet As String = ""
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            zdata.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            zdata.Fill(zdataset)
            Dim zg As DataTableReader
            zg = zdataset.Tables(0).CreateDataReader
            Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
            If Not IsDBNull(zrow("nome")) Then SRet = zrow("nome").ToString
            Return SRet
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the city name for a city id, or an empty text when the id is unknown or the query
    ''' fails.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim SRet As String = ""
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            zdata.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            zdata.Fill(zdataset)
            Dim zg As DataTableReader
            zg = zdataset.Tables(0).CreateDataReader
            Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
            If Not IsDBNull(zrow("cidnome")) Then SRet = zrow("cidnome").ToString
            Return SRet
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns the state abbreviation for a state id, or an empty text when it is not found or the
    ''' query fails.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim SRet As String = ""
            Dim zdataset As New DataSet
            Dim zdata As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            zdata.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            zdata.Fill(zdataset)
            Dim zg As DataTableReader
            zg = zdataset.Tables(0).CreateDataReader
            Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
            If Not IsDBNull(zrow("estadosigla")) Then SRet = zrow("estadosigla").ToString
            Return SRet
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same list as AlimentaContribuinte, bound to the consultation combo from its own DataSet, so
    ''' the two combos keep separate data sources and selections.
    ''' </summary>
    Sub AlimentaContribuinteCons()
        Try
            Dim zdata As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim zdataset As New DataSet
            zdata.Fill(zdataset)
            FrmCertidaoValorVenalVarios.CmbContribuinteCons.DataSource = zdataset.Tables(0).DefaultView
            FrmCertidaoValorVenalVarios.CmbContribuinteCons.DisplayMember = "nome"
            FrmCertidaoValorVenalVarios.CmbContribuinteCons.ValueMember = "codigo"
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deletes a single certificate by id. There is no Catch, so database errors reach the caller.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)
        Dim CmdCont As New SqlCommand("", conn)
        CmdCont.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        CmdCont.CommandText = "delete from tb_certidao_valorvenal WHERE id = " & id
        CmdCont.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Shows a saved certificate on the form after Limpar resets it. There is no Catch: an id with
    ''' no row makes Rows(0) throw to the caller.
    ''' </summary>
    Sub Carregar(ByVal numero_guia As Integer)
        Limpar()
        Dim zdataset As New DataSet
        Dim zdata As New SqlDataAdapter("Select * from tb_certidao_valorvenal where id = @numero_guia", conn)
        zdata.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        zdata.Fill(zdataset)
        Dim zg As DataTableReader
        zg = zdataset.Tables(0).CreateDataReader
        Dim zrow As DataRow = zdataset.Tables(0).Rows(0)
        ' The starting box shows the row's id here, while the certificate number goes to
        ' TxtNr_Certidao.
        FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = zrow("id").ToString
        FrmCertidaoValorVenalVarios.TxtExercicio.Text = zrow("exercicio").ToString
        FrmCertidaoValorVenalVarios.TxtNr_Certidao.Text = zrow("nr_certidao").ToString
        FrmCertidaoValorVenalVarios.TxtCod_Contrib_Requerente.Text = zrow("contribuinte_requerente").ToString
        ' The combo is matched on its ValueMember codigo, using the requester's code.
        FrmCertidaoValorVenalVarios.CmbContribuinte.SelectedValue = zrow("contribuinte_requerente").ToString
        FrmCertidaoValorVenalVarios.TxtDataEmissao.Text = zrow("data_emissao").ToString
        FrmCertidaoValorVenalVarios.TxtValidade.Text = zrow("data_validade").ToString

        FrmCertidaoValorVenalVarios.TxtCadastro.Text = zrow("cadastro").ToString

        FrmCertidaoValorVenalVarios.TxtProtocolo.Text = zrow("protocolo").ToString

        ' Rows without exercicio_base show their exercicio in the base year box instead.
        If IsDBNull(zrow("exercicio_base")) Then
            FrmCertidaoValorVenalVarios.TxtExercicio_Base.Text = zrow("exercicio").ToString
        Else
            FrmCertidaoValorVenalVarios.TxtExercicio_Base.Text = zrow("exercicio_base").ToString
        End If

    End Sub
    ''' <summary>
    ''' Fills the grid with certificates issued between two dates given as dd/mm/yyyy, optionally
    ''' only for one requester code. An empty contribuinte lists every requester.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        Try
            Dim zdata As New DataSet
            Dim SQuery As String
            Dim datai As String = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 3) & Mid(datafinal, 1, 2)

            If contribuinte = "" Then
                SQuery = "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.data_emissao,tb1.contribuinte_requerente,tb2.nome,tb1.sistema,tb1.cadastro FROM tb_certidao_valorvenal as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_requerente = tb2.codigo " & _
                            " where tb1.data_emissao BETWEEN @datainicial and @datafinal order by tb1.data_emissao"
            Else
                SQuery = "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.data_emissao,tb1.contribuinte_requerente,tb2.nome,tb1.sistema,tb1.cadastro FROM tb_certidao_valorvenal as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_requerente = tb2.codigo " & _
                         " where tb1.data_emissao BETWEEN @datainicial and @datafinal and contribuinte_requerente = @contribuinte order by tb1.data_emissao"
            End If
            Dim Comando As New SqlCommand(SQuery, conn)
            ' Reorders dd/mm/yyyy into yyyy/mm/dd: characters 7 to 10 give the year, 3 to 6 give
            ' the month with both slashes, and 1 to 2 give the day. BETWEEN includes both end
            ' dates.
            Comando.Parameters.Add("@datainicial", SqlDbType.VarChar, 10).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            Comando.Parameters.Add("@datafinal", SqlDbType.VarChar, 10).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                Comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If

            Try
                ' The Finally closes the connection and disposes the command whether or not the
                ' fill succeeded. Other errors are shown in a message box, and the method then
                ' goes on to bind.
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim adp As New SqlDataAdapter(Comando)
                zdata.EnforceConstraints = False
                adp.Fill(zdata)
            Catch OleEx As System.Data.OleDb.OleDbException
                Throw New System.Exception("Erro BD : " + OleEx.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                Comando.Dispose()
            End Try
            ' Binding errors, such as a missing table after a failed fill, end in the outer Catch,
            ' which ignores them.
            grid.DataSource = zdata
            grid.DataMember = zdata.Tables(0).ToString
            ' Column indexes follow the SELECT list order: id, exercicio, nr_certidao,
            ' data_emissao, contribuinte_requerente, nome, sistema, cadastro.
            grid.Columns(0).Width = 0
            grid.Columns(1).Width = 50
            grid.Columns(2).Width = 70
            grid.Columns(3).Width = 70
            grid.Columns(4).Width = 70
            grid.Columns(5).Width = 250
            grid.Columns(6).Width = 80
            grid.Columns(7).Width = 80

            grid.Columns(0).HeaderText = "id"
            grid.Columns(1).HeaderText = "Ano"
            grid.Columns(2).HeaderText = "Nr. Certidão"
            grid.Columns(3).HeaderText = "Dt. Emissão"
            grid.Columns(4).HeaderText = "Requerente"
            grid.Columns(5).HeaderText = "Nome"
            grid.Columns(6).HeaderText = "Sistema"
            grid.Columns(7).HeaderText = "Cadastro"
        Catch ex As Exception
        End Try
    End Sub
End Class
