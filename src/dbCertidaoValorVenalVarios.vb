Imports System.Data.SqlClient
''' <summary>
''' Holds one property's data in private fields that BuscaDadosIptu fills and Gravar then reads for
''' its insert, so for each cadastro those two calls must run back to back. It also clears, fills
''' and reloads controls on FrmCertidaoValorVenalVarios through that form's default instance. Every
''' query uses the shared connection conn, opening it only when it is closed.
''' </summary>
Public Class dbCertidaoValorVenalVarios

    ''' <summary>
    ''' These fields carry the current property from BuscaDadosIptu to the insert in Gravar. Each
    ''' lookup first resets them through LimparDados, so values from the previous property cannot
    ''' carry over into the next certificate.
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
    ''' <summary>
    ''' The Decimal fields start from a text literal that Visual Basic converts to Decimal when the
    ''' object is built; LimparDados later resets them to a plain numeric 0.
    ''' </summary>
    Dim TxtValorVTerritorial As Decimal = "0,00"
    Dim TxtValorVPredial As Decimal = "0,00"
    Dim TxtValorVenalTotal As Decimal = "0,00"
    Dim TxtQuadra As String = ""
    Dim TxtLote As String = ""
    Dim TxtTerreno As Decimal = "0,00"
    Dim TxtEdificacao As Decimal = "0,00"
    Dim TxtTestadaPrincipal As Decimal = "0,00"

    ''' <summary>
    ''' Sets every property field back to empty text or zero. BuscaDadosIptu calls it before
    ''' querying, so a cadastro with no record, or a failed lookup, leaves all fields blank rather
    ''' than holding the last property's data.
    ''' </summary>
    Public Sub LimparDados()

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
    ''' Works out the next certificate number for a year: 1 when the year has no certificates yet,
    ''' otherwise the highest nr_certidao for that year plus one. Example: a year holding
    ''' certificates 1 to 41 gives a count of 41, a max of 41 and a result of 42. Any exception is
    ''' passed on to the caller.
    ''' </summary>
    Function codigoautomatico(exercicio As Integer)
        Try
            Dim codigo As Integer
            Dim sql As SqlClient.SqlCommand = New SqlClient.SqlCommand("", conn)
            Dim existe As Integer
            ' The count is taken first so that a year with no rows is told apart before asking for
            ' max, which would come back as a null for an empty year.
            sql.CommandText = "Select count(*) from tb_certidao_valorvenal where exercicio = " & exercicio & ""
            sql.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            existe = sql.ExecuteScalar
            ' The connection is closed after each query and reopened for the next; the State check
            ' lets a connection that is already open be reused as it is.
            conn.Close()

            If existe > 0 Then
                sql.CommandText = "Select max(nr_certidao) from tb_certidao_valorvenal where exercicio = " & exercicio & ""
                sql.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteScalar returns an Object, and adding 1 relies on Visual Basic's
                ' late-bound conversion of that value to a number.
                codigo = sql.ExecuteScalar + 1
                conn.Close()
                Return codigo
            Else
                Return 1
            End If

        Catch ex As Exception

            ' Any failure here is passed on to the caller.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Resets the form for a new batch. It clears the certificate range, the number and the
    ''' requester, sets both year boxes to WkExercicio and the emission date to now, and deselects
    ''' both contributor combos.
    ''' </summary>
    Sub Limpar()

        FrmCertidaoValorVenalVarios.TxtCertidaoFin.Text = ""
        FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = ""
        FrmCertidaoValorVenalVarios.TxtExercicio.Text = WkExercicio
        FrmCertidaoValorVenalVarios.TxtNr_Certidao.Text = ""
        FrmCertidaoValorVenalVarios.TxtCod_Contrib_Requerente.Text = ""
        FrmCertidaoValorVenalVarios.TxtDataEmissao.Value = Now()
        ' Validity is one month after the date part of the emission value just set. AddMonths
        ' clamps to the month's length, so an emission on 31 January gives a validity on the last
        ' day of February.
        FrmCertidaoValorVenalVarios.TxtValidade.Value = FrmCertidaoValorVenalVarios.TxtDataEmissao.Value.Date.AddMonths(1)
        FrmCertidaoValorVenalVarios.CmbContribuinte.SelectedValue = -1
        FrmCertidaoValorVenalVarios.CmbContribuinteCons.SelectedValue = -1
        FrmCertidaoValorVenalVarios.TxtCadastro.Text = ""
        FrmCertidaoValorVenalVarios.TxtCadastroFinal.Text = ""
        FrmCertidaoValorVenalVarios.TxtExercicio_Base.Text = WkExercicio

    End Sub

    ''' <summary>
    ''' Looks up a contributor by code. It returns an empty string when a row exists and "Erro" when
    ''' the query fails or finds nothing, because reading Rows(0) of an empty table throws.
    ''' </summary>
    Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)

            Return ""
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Issues one certificate for each property from cadastro to cadastrofinal, inclusive.
    ''' BuscaDadosIptu loads each property for exercicio into the fields, and cadastros without a
    ''' record are skipped. Each one found gets the next number from codigoautomatico and one
    ''' inserted row. Example: for the range 100 to 103, where 101 has no record, three rows are
    ''' inserted for 100, 102 and 103, numbered, say, 42, 43 and 44. The result is the identity kept
    ''' from the first insert.
    ''' </summary>
    Function Gravar(ByVal exercicio As Integer, ByVal contribuinte_requerente As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal cadastrofinal As Double, ByVal data_emissao As Date, ByVal data_validade As Date, ByVal protocolo As String, ByVal exercicio_base As Integer)
        Dim comando As SqlCommand
        Dim flag As Double = 0
        Dim codigo As Double = 0
        Dim nr_certidao As Double = 0
        Dim buscaiptu As String = ""
        Dim iCadastro As Double = 0

        iCadastro = cadastro
        ' Both bounds are inclusive. When cadastro is greater than cadastrofinal the loop never
        ' runs and the function returns 0.
        While iCadastro <= cadastrofinal
            buscaiptu = BuscaDadosIptu(exercicio, iCadastro)
            If buscaiptu = "N" Then
                iCadastro = iCadastro + 1
            Else
                nr_certidao = codigoautomatico(exercicio)
                ' The first number issued goes into TxtCertidaoIni, and each later one overwrites
                ' TxtCertidaoFin, so after the loop the two boxes show the range. This needs
                ' TxtCertidaoIni to be empty beforehand, as Limpar leaves it; otherwise every
                ' number lands in TxtCertidaoFin.
                If FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = "" Then
                    FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = nr_certidao
                Else
                    FrmCertidaoValorVenalVarios.TxtCertidaoFin.Text = nr_certidao
                End If

                comando = New SqlCommand("", conn)

                comando.CommandText = "INSERT INTO tb_certidao_valorvenal(exercicio,nr_certidao,contribuinte_requerente,sistema,contribuinte,cadastro,data_emissao,data_validade,protocolo,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,valor_venal_predial,valor_venal_territorial,valor_venal_total,registro_cartorio,quadra,lote_escritura,terreno,edificacao,testada_principal,geracao,usuario,exercicio_base) values (@exercicio,@nr_certidao,@contribuinte_requerente,@sistema,@contribuinte,@cadastro,@data_emissao,@data_validade,@protocolo,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,@registro_cartorio,@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,@geracao,@usuario,@exercicio_base)"

                comando.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
                comando.Parameters.Add("@nr_certidao", SqlDbType.BigInt).Value = nr_certidao
                comando.Parameters.Add("@contribuinte_requerente", SqlDbType.Int).Value = contribuinte_requerente
                comando.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                comando.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = iCadastro
                comando.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
                comando.Parameters.Add("@data_validade", SqlDbType.Date).Value = data_validade
                ' The property owner read by BuscaDadosIptu is held as text and sent as an Int
                ' parameter.
                comando.Parameters.Add("@contribuinte", SqlDbType.Int).Value = TxtContribuinte
                comando.Parameters.Add("@protocolo", SqlDbType.VarChar, 50).Value = protocolo
                comando.Parameters.Add("@endereco_imovel", SqlDbType.VarChar, 200).Value = TxtEnderecoImovel
                comando.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = TxtNumero
                comando.Parameters.Add("@bairro", SqlDbType.VarChar, 100).Value = TxtBairro
                comando.Parameters.Add("@cep", SqlDbType.VarChar, 10).Value = TxtCep
                comando.Parameters.Add("@cidade", SqlDbType.VarChar, 150).Value = TxtCidade
                comando.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = TxtUf
                comando.Parameters.Add("@localizacao", SqlDbType.VarChar, 200).Value = TxtLocalizacao
                comando.Parameters.Add("@inscricao_municipal", SqlDbType.VarChar, 50).Value = TxtInscricao_Municipal
                comando.Parameters.Add("@data_abertura", SqlDbType.VarChar, 10).Value = TxtDataAbertura
                comando.Parameters.Add("@dados_adicionais", SqlDbType.VarChar, 255).Value = TxtDadosAdicionais
                comando.Parameters.Add("@valor_venal_predial", SqlDbType.Decimal).Value = TxtValorVPredial
                comando.Parameters.Add("@valor_venal_territorial", SqlDbType.Decimal).Value = TxtValorVTerritorial
                comando.Parameters.Add("@valor_venal_total", SqlDbType.Decimal).Value = TxtValorVenalTotal
                comando.Parameters.Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = TxtRegistro_Cartorio
                comando.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = TxtQuadra
                comando.Parameters.Add("@lote_escritura", SqlDbType.VarChar, 10).Value = TxtLote
                comando.Parameters.Add("@terreno", SqlDbType.Decimal).Value = TxtTerreno
                comando.Parameters.Add("@edificacao", SqlDbType.Decimal).Value = TxtEdificacao
                comando.Parameters.Add("@testada_principal", SqlDbType.Decimal).Value = TxtTestadaPrincipal
                ' geracao records the moment of the insert, separately from the emission date the
                ' caller passes in, and usuario records WkCodUsuario.
                comando.Parameters.Add("@geracao", SqlDbType.DateTime).Value = Now()
                comando.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
                comando.Parameters.Add("@exercicio_base", SqlDbType.Int).Value = exercicio_base


                If conn.State = ConnectionState.Closed Then conn.Open()
                ' ExecuteNonQuery returns the number of rows affected. When it is positive, flag
                ' is replaced by the new row's identity from fIdentity, which runs before
                ' conn.Close so that SELECT @@IDENTITY is asked on the same open session.
                flag = comando.ExecuteNonQuery

                If flag > 0 Then
                    flag = fIdentity()
                End If

                conn.Close()
                comando = Nothing

                ' codigo takes the first non-zero flag value, so later inserts in the same batch
                ' do not change the value returned.
                If codigo = 0 Then
                    codigo = flag
                End If
                iCadastro = iCadastro + 1
                ' DoEvents lets the form repaint and respond between properties while a long range
                ' is processed.
                My.Application.DoEvents()
            End If
        End While


        Return codigo

    End Function


    Function fIdentity() As Integer

        Try

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select @@IDENTITY", conn)
            da.Fill(ds)

            Return Integer.Parse(ds.Tables(0).Rows(0).Item(0).ToString)

        Catch ex As Exception
            Return -99
        End Try

    End Function

    ''' <summary>
    ''' Binds CmbContribuinte to contributors that have no dt_exclusao, sorted by name, showing nome
    ''' and using codigo as the value. Errors are swallowed, which leaves the combo as it was.
    ''' </summary>
    Sub AlimentaContribuinte()

        Try
            Dim dap As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            dap.Fill(ds)
            FrmCertidaoValorVenalVarios.CmbContribuinte.DataSource = ds.Tables(0).DefaultView
            FrmCertidaoValorVenalVarios.CmbContribuinte.DisplayMember = "nome"
            FrmCertidaoValorVenalVarios.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Loads the property record for exercicio and cadastro into the fields. It returns "S" when a
    ''' row is found and "N" when none exists or any exception occurs, and Gravar skips the cadastro
    ''' on "N". Street, city, state and owner name come from helper lookups that return a text
    ''' instead of throwing.
    ''' </summary>
    Function BuscaDadosIptu(exercicio As Integer, cadastro As Double)

        Try

            LimparDados()

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)

            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)

            If ds.Tables(0).Rows.Count > 0 Then
                Dim linha As DataRow = ds.Tables(0).Rows(0)

                TxtInscricao_Municipal = linha("inscricao").ToString
                TxtRegistro_Cartorio = linha("registro_cartorio").ToString
                ' The construction date is kept as its ToString text and later saved as
                ' data_abertura.
                If IsDBNull(linha("data_construcao")) = False Then
                    TxtDataAbertura = linha("data_construcao").ToString
                End If

                TxtContribuinte = linha("contribuinte").ToString
                ' BuscaNomeContribuinte takes an Integer, so the owner text is converted first. An
                ' empty or non-numeric owner throws at that conversion, and the whole lookup
                ' returns "N".
                TxtNomeContribuinte = BuscaNomeContribuinte(TxtContribuinte)
                If IsDBNull(linha("codigo_logradouro")) = False Then
                    TxtEnderecoImovel = BuscaLogradouro(linha("codigo_logradouro").ToString)
                End If
                TxtNumero = linha("numero").ToString
                TxtBairro = linha("bairro").ToString
                TxtQuadra = linha("quadra").ToString
                TxtLote = linha("lote_inscricao").ToString
                ' uf and cidade hold codes that are resolved to a state abbreviation and a city
                ' name; a null code gives empty text.
                If IsDBNull(linha("uf")) = False Then
                    TxtUf = BuscaEstado(linha("uf").ToString)
                Else
                    TxtUf = ""
                End If
                If IsDBNull(linha("cidade")) = False Then
                    TxtCidade = BuscaCidade(linha("cidade").ToString)
                Else
                    TxtCidade = ""
                End If
                TxtCep = linha("cep").ToString

                ' A null value becomes zero. Other values go through their text form back into
                ' Decimal.
                If IsDBNull(linha("valor_venal_territorial")) Then
                    TxtValorVTerritorial = 0
                Else
                    TxtValorVTerritorial = linha("valor_venal_territorial").ToString
                End If

                If IsDBNull(linha("valor_venal_predial")) Then
                    TxtValorVPredial = 0
                Else
                    TxtValorVPredial = linha("valor_venal_predial").ToString
                End If

                ' The total is the sum of the two values: land 30000.00 and building 45500.50 give
                ' 75500.50.
                TxtValorVenalTotal = TxtValorVTerritorial + TxtValorVPredial

                If IsDBNull(linha("terreno")) Then
                    TxtTerreno = 0
                Else
                    TxtTerreno = linha("terreno").ToString
                End If

                If IsDBNull(linha("edificacao")) Then
                    TxtEdificacao = 0
                Else
                    TxtEdificacao = linha("edificacao").ToString
                End If

                ' testada_imovel is stored in the certificate as testada_principal.
                If IsDBNull(linha("testada_imovel")) Then
                    TxtTestadaPrincipal = 0
                Else
                    TxtTestadaPrincipal = linha("testada_imovel").ToString
                End If



                Return "S"

            Else
                Return "N"
            End If
        Catch ex As Exception
            Return "N"
        End Try

    End Function

    ''' <summary>
    ''' Returns the contributor's name. It gives an empty string when nome is null and "Erro" when
    ''' no row matches or the query fails.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim nome As String = ""

            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)

            If IsDBNull(linha("nome")) = False Then
                nome = linha("nome").ToString
            End If

            Return nome
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function

    ''' <summary>
    ''' Returns the street name for a logradouro code that has no dt_exclusao. A deleted or unknown
    ''' code, or a failed query, yields an empty text, so no error text becomes the address.
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim logradouro As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)

            If IsDBNull(linha("nome")) = False Then
                logradouro = linha("nome").ToString
            End If

            Return logradouro
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the city name for a cidadeid, empty when it is null or missing, as BuscaLogradouro.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim cidade As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)

            If IsDBNull(linha("cidnome")) = False Then
                cidade = linha("cidnome").ToString
            End If

            Return cidade
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the state abbreviation for an estadoid, empty when it is null or missing.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim estado As String = ""
            Dim ds As New DataSet
            Dim da As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim linha As DataRow = ds.Tables(0).Rows(0)

            If IsDBNull(linha("estadosigla")) = False Then
                estado = linha("estadosigla").ToString
            End If

            Return estado
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Loads the same list of active contributors into CmbContribuinteCons. Each combo gets its own
    ''' DataSet, so a selection in one does not move the other through a shared binding.
    ''' </summary>
    Sub AlimentaContribuinteCons()

        Try
            Dim dap As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            dap.Fill(ds)
            FrmCertidaoValorVenalVarios.CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
            FrmCertidaoValorVenalVarios.CmbContribuinteCons.DisplayMember = "nome"
            FrmCertidaoValorVenalVarios.CmbContribuinteCons.ValueMember = "codigo"

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Deletes one certificate row by its id. There is no Try here, so database errors reach the
    ''' caller.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)

        Dim sql As New SqlCommand("", conn)

        sql.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()

        sql.CommandText = "delete from tb_certidao_valorvenal WHERE id = " & id
        sql.ExecuteNonQuery()

        conn.Close()

    End Sub

    ''' <summary>
    ''' Clears the form with Limpar, then shows the stored certificate whose id is numero_guia.
    ''' TxtCertidaoIni receives the row id rather than nr_certidao. There is no Try, and Rows(0)
    ''' throws when the id does not exist.
    ''' </summary>
    Sub Carregar(ByVal numero_guia As Integer)

        Limpar()
        Dim ds As New DataSet
        Dim da As New SqlDataAdapter("Select * from tb_certidao_valorvenal where id = @numero_guia", conn)
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        da.Fill(ds)

        Dim dr As DataRow = ds.Tables(0).Rows(0)

        FrmCertidaoValorVenalVarios.TxtCertidaoIni.Text = dr("id").ToString
        FrmCertidaoValorVenalVarios.TxtExercicio.Text = dr("exercicio").ToString
        FrmCertidaoValorVenalVarios.TxtNr_Certidao.Text = dr("nr_certidao").ToString
        FrmCertidaoValorVenalVarios.TxtCod_Contrib_Requerente.Text = dr("contribuinte_requerente").ToString
        FrmCertidaoValorVenalVarios.CmbContribuinte.SelectedValue = CInt(Val(dr("contribuinte_requerente").ToString))
        FrmCertidaoValorVenalVarios.TxtDataEmissao.Value = dr("data_emissao").ToString
        FrmCertidaoValorVenalVarios.TxtValidade.Value = dr("data_validade").ToString
        FrmCertidaoValorVenalVarios.TxtCadastro.Text = dr("cadastro").ToString
        FrmCertidaoValorVenalVarios.TxtProtocolo.Text = dr("protocolo").ToString

        ' A row without exercicio_base shows the certificate's own exercicio as its base year.
        If IsDBNull(dr("exercicio_base")) Then
            FrmCertidaoValorVenalVarios.TxtExercicio_Base.Text = dr("exercicio").ToString
        Else
            FrmCertidaoValorVenalVarios.TxtExercicio_Base.Text = dr("exercicio_base").ToString
        End If

    End Sub

    ''' <summary>
    ''' Fills the grid with certificates whose data_emissao lies between the two dates, optionally
    ''' only those for one requester code, joined to tb_contribuinte to get the requester's name.
    ''' The dates arrive as dd/mm/yyyy text and are reordered for the varchar parameters: Mid(7,4)
    ''' takes yyyy, Mid(3,4) takes /mm/ and Mid(1,2) takes dd, which gives yyyy/mm/dd.
    ''' </summary>
    Sub AlimentaGrid(grid As DataGridView, datainicial As String, datafinal As String, contribuinte As String)

        Try

            Dim daProdutos As SqlDataAdapter
            Dim myset As New DataSet
            Dim strSQL As String
            Dim strDataFinal As String = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 3) & Mid(datafinal, 1, 2)

            ' An empty contribuinte lists every requester; otherwise the extra condition on
            ' contribuinte_requerente uses the @contribuinte parameter.
            If contribuinte = "" Then
                strSQL = "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.data_emissao,tb1.contribuinte_requerente,tb2.nome,tb1.sistema,tb1.cadastro" & _
                        " FROM tb_certidao_valorvenal as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_requerente = tb2.codigo " & _
                        " where tb1.data_emissao BETWEEN @datainicial and @datafinal" & _
                        " order by tb1.data_emissao"
            Else
                strSQL = "SELECT tb1.id,tb1.exercicio,tb1.nr_certidao,tb1.data_emissao,tb1.contribuinte_requerente,tb2.nome,tb1.sistema,tb1.cadastro" & _
                        " FROM tb_certidao_valorvenal as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_requerente = tb2.codigo " & _
                        " where tb1.data_emissao BETWEEN @datainicial and @datafinal and contribuinte_requerente = @contribuinte" & _
                        " order by tb1.data_emissao"
            End If

            Dim cmd As SqlCommand = New SqlCommand(strSQL, conn)
            cmd.Parameters.Add("@datainicial", SqlDbType.VarChar, 10).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            cmd.Parameters.Add("@datafinal", SqlDbType.VarChar, 10).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            End If
            ' The inner Try shows errors from the query in a message box and always closes the
            ' connection. The grid is then bound to whatever the DataSet holds.
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                daProdutos = New SqlDataAdapter(cmd)
                ' With constraints off, Fill loads the joined rows without checking keys or
                ' constraints on the DataSet.
                myset.EnforceConstraints = False
                daProdutos.Fill(myset)
            Catch odbex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & odbex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                cmd.Dispose()
            End Try


            ' Binding to the DataSet needs DataMember set to the first table's name.
            grid.DataSource = myset
            grid.DataMember = myset.Tables(0).ToString

            ' Columns are addressed by position in the order of the SELECT list: id, year, number,
            ' emission date, requester, name, system, cadastro. Reordering that list means
            ' changing these indexes and headers too.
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
