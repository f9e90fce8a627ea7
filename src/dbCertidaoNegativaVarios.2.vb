''' <summary>
''' Backs the certificate form FrmCertidaoNegativaVarios with database access through the shared
''' conn connection: it fills its combo boxes, clears or resets its fields, and fills them from the
''' registry table that the chosen sistema code selects. It also counts open installments in
''' tb_cadastro_financeiro for debt checks, and inserts certificate records and their detail rows.
''' Statements open conn only when it is closed and close it after each statement. Gravar reads the
''' new identity through fIdentity before closing, so the lookup runs in the same session as the
''' insert. Functions declared without a type return Object, so callers may get a number, "" or the
''' string "Erro" from the same function.
''' </summary>
Public Class dbCertidaoNegativaVarios
    ''' <summary>
    ''' Used only by GravaDebitoParcelamentoFut1, which takes its correction, fine and interest
    ''' amounts from objGeral.CalculaCorrecao, CalculaMulta and CalculaJuros.
    ''' </summary>
    Protected objGeral As New dbGeral

    ''' <summary>
    ''' Binds CmbSistema to every row of tb_sistemas, ordered by code. Any failure is swallowed,
    ''' which leaves the combo without a data source.
    ''' </summary>
    Sub AlimentaSistema()
        Try
            ' The display column joins the code and the description with " - ", so code 2 with
            ' description X shows as "2 - X". The combo's value is still the bare codigo.
            Dim da As New SqlClient.SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12  " & _
                                                   " FROM tb_sistemas order by codigo", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmCertidaoNegativaVarios
                .CmbSistema.DataSource = ds.Tables(0).DefaultView
                .CmbSistema.DisplayMember = "coluna12"
                .CmbSistema.ValueMember = "codigo"
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the next certificate number for a year. It returns 1 when the year has no rows or
    ''' when either query fails, and otherwise returns the highest nr_certidao for that year plus
    ''' one.
    ''' </summary>
    Function codigoautomatico(ByVal exercicio As Integer)
        Try
            Dim objcmd As New SqlClient.SqlCommand("", conn)
            Dim vflagacesso As Integer
            ' The row count is checked first because MAX over no rows returns NULL, and adding 1
            ' to it would fail.
            objcmd.CommandText = "Select count(*) from tb_certidao_negativa where exercicio = " & exercicio & ""
            objcmd.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            vflagacesso = objcmd.ExecuteScalar
            conn.Close()
            If vflagacesso > 0 Then
                objcmd.CommandText = "Select max(nr_certidao) from tb_certidao_negativa where exercicio = " & exercicio & ""
                objcmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim nova As Integer
                ' If the highest stored number for the year is 41, this yields 42. ExecuteScalar's
                ' result is converted to Integer when the 1 is added.
                nova = objcmd.ExecuteScalar + 1
                conn.Close()
                Return nova
            Else
                Return 1
            End If

        Catch ex As Exception
            ' Any exception, including a failed open, falls back to 1, the same result as an empty
            ' year.
            Return 1
        End Try
    End Function
    ''' <summary>
    ''' Blanks only the fields the BuscaDados* lookups fill, so one lookup never leaves values from
    ''' an earlier cadastro. The numeric fields get "0,00", which uses a comma as the decimal
    ''' separator.
    ''' </summary>
    Sub LimparDados()
        With FrmCertidaoNegativaVarios
            .TxtContribuinte.Text = ""
            .TxtNomeContribuinte.Text = ""

            .TxtEnderecoImovel.Text = ""
            .TxtNumero.Text = ""
            .TxtBairro.Text = ""
            .TxtCep.Text = ""
            .TxtCidade.Text = ""
            .TxtUf.Text = ""
            .TxtLocalizacao.Text = ""
            .TxtInscricao_Municipal.Text = ""
            .TxtRegistro_Cartorio.Text = ""
            .TxtDataAbertura.Text = ""
            .TxtDadosAdicionais.Text = ""

            ' Monetary and measurement fields reset to "0,00" instead of empty, so code that reads
            ' them as numbers still finds a value.
            .TxtValorVTerritorial.Text = "0,00"
            .TxtValorVPredial.Text = "0,00"
            .TxtValorVenalTotal.Text = "0,00"
            .TxtQuadra.Text = ""
            .TxtLote.Text = ""
            .TxtTerreno.Text = "0,00"
            .TxtEdificacao.Text = "0,00"
            .TxtTestadaPrincipal.Text = "0,00"
            .TxtCompromissario.Text = ""

            .TxtObservacao.Text = ""

        End With
    End Sub
    ''' <summary>
    ''' Resets the whole form for a new entry. Unlike LimparDados, it also clears the
    ''' identification, range and protocol fields and the combo selections.
    ''' </summary>
    Sub Limpar()

        With FrmCertidaoNegativaVarios
            .TxtConsulta.Text = ""
            .TxtId.Text = ""
            .TxtTipo.Text = ""
            ' The year defaults to the global WkExercicio, not to the year of the current date.
            .TxtExercicio.Text = WkExercicio
            .TxtNr_Certidao.Text = ""
            .TxtNr_CertidaoFinal.Text = ""
            .TxtCod_Contrib_Requerente.Text = ""
            .TxtFinalidade.Text = ""
            .TxtDataEmissao.Text = Now()
            ' Validity is one calendar month after the emission day, with the time part dropped.
            ' AddMonths clamps the day, so emission on day 31 before a 30-day month gives validity
            ' on day 30.
            .TxtValidade.Text = .TxtDataEmissao.Value.Date.AddMonths(1)
            .TxtContribuinte.Text = ""
            .TxtNomeContribuinte.Text = ""
            .CmbContribuinte.SelectedValue = -1
            .CmbContribuinteCons.SelectedValue = -1
            .CmbSistema.SelectedValue = -1
            .TxtCadastro.Text = ""
            .TxtCadastroFinal.Text = ""
            .TxtEnderecoImovel.Text = ""
            .TxtNumero.Text = ""
            .TxtBairro.Text = ""
            .TxtCep.Text = ""
            .TxtCidade.Text = ""
            .TxtUf.Text = ""
            .TxtLocalizacao.Text = ""
            .TxtInscricao_Municipal.Text = ""
            .TxtRegistro_Cartorio.Text = ""
            .TxtDataAbertura.Text = ""
            .TxtDadosAdicionais.Text = ""
            .TxtNumero_Protocolo.Text = ""

            .TxtValorVTerritorial.Text = "0,00"
            .TxtValorVPredial.Text = "0,00"
            .TxtValorVenalTotal.Text = "0,00"
            .TxtQuadra.Text = ""
            .TxtLote.Text = ""
            .TxtTerreno.Text = "0,00"
            .TxtEdificacao.Text = "0,00"
            .TxtTestadaPrincipal.Text = "0,00"
            .TxtCompromissario.Text = ""

            .TxtObservacao.Text = ""

        End With
    End Sub
    ''' <summary>
    ''' Only checks that a taxpayer exists. It returns "" when tb_contribuinte has a row with that
    ''' code and "Erro" when it has none or the query fails. The row itself is not used.
    ''' </summary>
    Function BuscaContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            ' With no matching row, Rows(0) throws, and the Catch turns that into "Erro".
            Dim row As DataRow = ds.Tables(0).Rows(0)

            Return ""


        Catch ex As Exception
            Return "Erro"

        End Try

    End Function
    ''' <summary>
    ''' Inserts one row into tb_certidao_negativa and returns its identity value from fIdentity. It
    ''' returns 0 if no row was inserted, -99 if the identity cannot be read, and the string "Erro"
    ''' on any exception.
    ''' </summary>
    Function Gravar(ByVal exercicio As Integer, ByVal nr_certidao As Double, ByVal cod_contrib_requerente As Integer, _
                    ByVal finalidade As String, ByVal dataemissao As Date, ByVal validade As Date, ByVal contribuinte As Integer, _
                ByVal sistema As Integer, ByVal cadastro As Double, ByVal endereco_imovel As String, ByVal numero As String, _
                    ByVal bairro As String, ByVal cep As String, ByVal cidade As String, ByVal uf As String, _
                    ByVal localizacao As String, ByVal inscricao_municipal As String, ByVal data_abertura As String, _
                    ByVal dados_adicionais As String, ByVal numero_protocolo As String, ByVal valor_venal_predial As Decimal, ByVal valor_venal_territorial As Decimal, _
                    ByVal valor_venal_total As Decimal, ByVal registro_cartorio As String, ByVal quadra As String, ByVal lote_escritura As String, _
                    ByVal terreno As Decimal, ByVal edificacao As Decimal, ByVal testada_principal As Decimal, ByVal tipo As String, _
                    ByVal compromissario As String, ByVal observacao As String)
        Try
            Dim cmd As New SqlClient.SqlCommand("", conn)
            Dim val As Double
            Dim flag As Integer
            flag = 0
            cmd.CommandText = "INSERT INTO tb_certidao_negativa(exercicio,nr_certidao,cod_contrib_requerente,finalidade,dataemissao,validade,contribuinte,sistema,cadastro,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,numero_protocolo,valor_venal_predial,valor_venal_territorial,valor_venal_total,emissao,codusuario,registro_cartorio,quadra,lote_escritura,terreno,edificacao,testada_principal,tipo,compromissario, observacao) values (@exercicio,@nr_certidao,@cod_contrib_requerente,@finalidade,@dataemissao,@validade,@contribuinte,@sistema,@cadastro,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@numero_protocolo,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,@emissao,@codusuario,@registro_cartorio,@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,@tipo,@compromissario, @observacao)"
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            ' nr_certidao and cadastro arrive as Double but are sent as BigInt. SqlClient converts
            ' the value when the command runs, so a number with a fraction or out of range fails
            ' there and falls into the Catch.
            cmd.Parameters.Add("@nr_certidao", SqlDbType.BigInt).Value = nr_certidao
            cmd.Parameters.Add("@cod_contrib_requerente", SqlDbType.Int).Value = cod_contrib_requerente
            cmd.Parameters.Add("@finalidade", SqlDbType.VarChar, 200).Value = finalidade
            cmd.Parameters.Add("@dataemissao", SqlDbType.Date).Value = dataemissao
            cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            cmd.Parameters.Add("@contribuinte", SqlDbType.Int).Value = contribuinte
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            cmd.Parameters.Add("@endereco_imovel", SqlDbType.VarChar, 200).Value = endereco_imovel
            cmd.Parameters.Add("@numero", SqlDbType.VarChar, 10).Value = numero
            cmd.Parameters.Add("@bairro", SqlDbType.VarChar, 100).Value = bairro
            cmd.Parameters.Add("@cep", SqlDbType.VarChar, 10).Value = cep
            cmd.Parameters.Add("@cidade", SqlDbType.VarChar, 150).Value = cidade
            cmd.Parameters.Add("@uf", SqlDbType.VarChar, 2).Value = uf
            cmd.Parameters.Add("@localizacao", SqlDbType.VarChar, 200).Value = localizacao
            cmd.Parameters.Add("@inscricao_municipal", SqlDbType.VarChar, 50).Value = inscricao_municipal
            cmd.Parameters.Add("@data_abertura", SqlDbType.VarChar, 10).Value = data_abertura
            cmd.Parameters.Add("@dados_adicionais", SqlDbType.VarChar, 255).Value = dados_adicionais
            cmd.Parameters.Add("@numero_protocolo", SqlDbType.VarChar, 50).Value = numero_protocolo
            cmd.Parameters.Add("@valor_venal_predial", SqlDbType.Decimal).Value = valor_venal_predial
            cmd.Parameters.Add("@valor_venal_territorial", SqlDbType.Decimal).Value = valor_venal_territorial
            cmd.Parameters.Add("@valor_venal_total", SqlDbType.Decimal).Value = valor_venal_total
            ' emissao is stamped with the local clock, sent as a Date so only the day is kept.
            ' codusuario comes from the global WkCodUsuario, not from a parameter.
            cmd.Parameters.Add("@emissao", SqlDbType.Date).Value = Now()
            cmd.Parameters.Add("@codusuario", SqlDbType.Int).Value = WkCodUsuario

            cmd.Parameters.Add("@registro_cartorio", SqlDbType.VarChar, 50).Value = registro_cartorio
            cmd.Parameters.Add("@quadra", SqlDbType.VarChar, 10).Value = quadra
            cmd.Parameters.Add("@lote_escritura", SqlDbType.VarChar, 10).Value = lote_escritura

            cmd.Parameters.Add("@terreno", SqlDbType.Decimal).Value = terreno
            cmd.Parameters.Add("@edificacao", SqlDbType.Decimal).Value = edificacao
            cmd.Parameters.Add("@testada_principal", SqlDbType.Decimal).Value = testada_principal

            cmd.Parameters.Add("@tipo", SqlDbType.VarChar, 1).Value = tipo
            cmd.Parameters.Add("@compromissario", SqlDbType.VarChar, 150).Value = compromissario
            cmd.Parameters.Add("@observacao", SqlDbType.VarChar, 255).Value = observacao
            ' The connection stays open from the insert through fIdentity, so the @@IDENTITY
            ' lookup runs in the same session that generated the value.
            If conn.State = ConnectionState.Closed Then conn.Open()
            val = cmd.ExecuteNonQuery
            ' ExecuteNonQuery returns the number of rows affected. Only when at least one row was
            ' written is that count replaced by the new row's identity.
            If val > 0 Then
                val = fIdentity()
            End If
            conn.Close()
            Return val

        Catch ex As Exception
            ' The function has no declared return type, so this string goes back to the caller
            ' unchanged, next to numeric returns on success.
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Records one batch run of certificates in tb_certidao_intervalo_cad: the range of cadastros,
    ''' the range of certificate numbers, the requester and the system. It returns "" on success, or
    ''' shows the exception message and returns "Erro".
    ''' </summary>
    Function GravarCertidao(ByVal data_emissao As Date, ByVal validade As Date, ByVal contribuinte_req As Double, ByVal finalidade As String, ByVal protocolo As String, _
                            ByVal sistema As Integer, ByVal cadastro_ini As Double, ByVal cadastro_fin As Double, ByVal certidao_ini As Double, ByVal certidao_fin As Double, _
                            ByVal exercicio As Integer)
        Dim cmd As New SqlClient.SqlCommand("", conn)
        Dim flag As Integer
        flag = 0
        Try
            cmd.CommandText = "INSERT INTO tb_certidao_intervalo_cad(data_emissao,validade,contribuinte_req,finalidade,protocolo,sistema,cadastro_ini,cadastro_fin,certidao_ini,certidao_fin,exercicio,usuario,data_geracao) values (@data_emissao,@validade,@contribuinte_req,@finalidade,@protocolo,@sistema,@cadastro_ini,@cadastro_fin,@certidao_ini,@certidao_fin,@exercicio,@usuario,@data_geracao)"
            cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
            ' The requester code arrives as Double and is stored as BigInt.
            cmd.Parameters.Add("@contribuinte_req", SqlDbType.BigInt).Value = contribuinte_req
            cmd.Parameters.Add("@finalidade", SqlDbType.VarChar, 255).Value = finalidade
            cmd.Parameters.Add("@protocolo", SqlDbType.VarChar, 50).Value = protocolo
            cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            cmd.Parameters.Add("@cadastro_ini", SqlDbType.BigInt).Value = cadastro_ini
            cmd.Parameters.Add("@cadastro_fin", SqlDbType.BigInt).Value = cadastro_fin
            cmd.Parameters.Add("@certidao_ini", SqlDbType.BigInt).Value = certidao_ini
            cmd.Parameters.Add("@certidao_fin", SqlDbType.BigInt).Value = certidao_fin
            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            cmd.Parameters.Add("@usuario", SqlDbType.Int).Value = WkCodUsuario
            ' data_geracao keeps the full local timestamp as DateTime, unlike the Date-only
            ' emission and validity fields.
            cmd.Parameters.Add("@data_geracao", SqlDbType.DateTime).Value = Now()
            If conn.State = ConnectionState.Closed Then conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()

            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"

        End Try
    End Function
    Function fIdentity() As Integer
        Dim dsIdentity As New DataSet
        Dim daIdentity As SqlClient.SqlDataAdapter
        Try
            daIdentity = New SqlClient.SqlDataAdapter("Select @@IDENTITY", conn)
            daIdentity.Fill(dsIdentity)
            ' The scalar is turned into text and parsed, so a NULL (empty text) or a value above
            ' Integer.MaxValue raises an exception here and gives -99.
            Return Integer.Parse(dsIdentity.Tables(0).Rows(0).Item(0).ToString)
        Catch ex As Exception
            Return -99
        End Try
    End Function
    ''' <summary>
    ''' Binds CmbContribuinte to taxpayers without dt_exclusao, sorted by name, with codigo as the
    ''' value. Errors are swallowed.
    ''' </summary>
    Sub AlimentaContribuinte()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmCertidaoNegativaVarios
                .CmbContribuinte.DataSource = ds.Tables(0).DefaultView
                .CmbContribuinte.DisplayMember = "nome"
                .CmbContribuinte.ValueMember = "codigo"
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sends the lookup to the table that matches the system code. 1 goes to the tb_cadlig_agua
    ''' lookup, 2 to tb_cadastro_iptu for the given year, 3 and 4 to tb_cadastro_fiscal, and 6 and
    ''' 100 to tb_contribuinte by requester code. Any other code returns "" and does not touch the
    ''' form.
    ''' </summary>
    Function BuscaDados(ByVal exercicio As Integer, ByVal sistema As Integer, ByVal cadastro As Double, ByVal wrequerente As Double)
        Try
            Dim flag As String = ""

            If sistema = 1 Then
                flag = BuscaDadosAgua(cadastro)
            End If

            If sistema = 2 Then
                flag = BuscaDadosIptu(exercicio, cadastro)
            End If

            ' Codes 3 and 4 share the same fiscal lookup by cadastro.
            If sistema = 3 Or sistema = 4 Then
                flag = BuscaDadosFiscal(cadastro)
            End If

            ' For these codes the cadastro argument is ignored, and the taxpayer is looked up by
            ' wrequerente.
            If sistema = 6 Or sistema = 100 Then
                flag = BuscaDadosContribuinte(wrequerente)
            End If

            Return flag
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the form's address and taxpayer fields from the first tb_cadlig_agua row for the
    ''' cadastro. It returns "" when found, "Erro" when not found, and on an exception it shows the
    ''' message and returns "Erro".
    ''' </summary>
    Function BuscaDadosAgua(ByVal cadastro As Double)
        Try
            Dim wflag As String = ""
            ' Clearing comes before the query, so a cadastro that is not found leaves the lookup
            ' fields blank, not holding the previous record.
            LimparDados()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                With FrmCertidaoNegativaVarios
                    .TxtContribuinte.Text = row.Item("contribuinte").ToString
                    ' The name is looked up from the contribuinte code just written to the text
                    ' box. That text is converted back to Integer for BuscaNomeContribuinte.
                    .TxtNomeContribuinte.Text = BuscaNomeContribuinte(.TxtContribuinte.Text)
                    ' The street is stored as a code and resolved to its name through
                    ' tb_logradouro.
                    .TxtEnderecoImovel.Text = BuscaLogradouro(row.Item("cod_logradouro"))

                    .TxtNumero.Text = row.Item("numero").ToString
                    .TxtBairro.Text = row.Item("bairro").ToString

                    ' uf and cidade are checked for DBNull before BuscaEstado and BuscaCidade are
                    ' called, because those take an Integer and cannot receive DBNull.
                    If Not IsDBNull(row.Item("uf")) Then
                        .TxtUf.Text = BuscaEstado(row.Item("uf"))
                    End If
                    If Not IsDBNull(row.Item("cidade")) Then
                        .TxtCidade.Text = BuscaCidade(row.Item("cidade"))
                    End If
                    .TxtCep.Text = row.Item("cep").ToString
                    wflag = ""
                End With
            Else
                wflag = "Erro"
            End If
            Return wflag
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the form from the tb_contribuinte row whose codigo equals the argument. It returns ""
    ''' whether or not the row is found and "erro" (lowercase) on an exception, so callers see a
    ''' missing taxpayer only through the message box.
    ''' </summary>
    Function BuscaDadosContribuinte(ByVal cadastro As Double)
        Try
            LimparDados()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                With FrmCertidaoNegativaVarios
                    .TxtContribuinte.Text = row.Item("codigo").ToString
                    .TxtNomeContribuinte.Text = row.Item("nome").ToString
                    ' In tb_contribuinte the street is plain text in logradouro, so no
                    ' tb_logradouro lookup is made here.
                    .TxtEnderecoImovel.Text = row.Item("logradouro").ToString

                    .TxtNumero.Text = row.Item("numero").ToString
                    .TxtBairro.Text = row.Item("bairro").ToString

                    If Not IsDBNull(row.Item("uf")) Then
                        .TxtUf.Text = BuscaEstado(row.Item("uf"))
                    End If
                    If Not IsDBNull(row.Item("cidade")) Then
                        .TxtCidade.Text = BuscaCidade(row.Item("cidade"))
                    End If
                    .TxtCep.Text = row.Item("cep").ToString

                End With
            Else
                MsgBox("Cadastro não encontrado")
            End If
            Return ""
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the form from the first tb_cadastro_fiscal row for the cadastro, including opening
    ''' date, municipal registration and main activity. It returns "" when found, "Erro" when not
    ''' found, and shows the message and returns "Erro" on an exception.
    ''' </summary>
    Function BuscaDadosFiscal(ByVal cadastro As Double)
        Try
            Dim flag As String = ""
            LimparDados()
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                With FrmCertidaoNegativaVarios
                    .TxtContribuinte.Text = row.Item("contribuinte").ToString
                    ' Name and document share one text box, for example razaosocial "A" with
                    ' cpfcnpj "123" shows "A  Cnpj/CPF: 123".
                    .TxtNomeContribuinte.Text = row.Item("razaosocial").ToString + "  Cnpj/CPF: " + row.Item("cpfcnpj").ToString
                    .TxtDataAbertura.Text = row.Item("data_abertura").ToString
                    .TxtEnderecoImovel.Text = BuscaLogradouro(row.Item("logradouro"))

                    .TxtNumero.Text = row.Item("numero").ToString
                    .TxtBairro.Text = row.Item("bairro").ToString

                    ' uf and cidade are passed with no DBNull check. A NULL in either raises a
                    ' conversion error that goes to the Catch, after the fields above have been
                    ' filled.
                    .TxtUf.Text = BuscaEstado(row.Item("uf"))

                    .TxtCidade.Text = BuscaCidade(row.Item("cidade"))

                    .TxtCep.Text = row.Item("cep").ToString
                    .TxtInscricao_Municipal.Text = row.Item("inscr_municipal").ToString

                    .TxtDadosAdicionais.Text = row.Item("atividade_principal").ToString

                    If Not IsDBNull(row.Item("data_cancelamento")) Then
                        ' The localization field is reused to show the cancellation. Mid keeps the
                        ' first 10 characters of the date's text, which with a dd/mm/yyyy culture
                        ' format drops the time part.
                        .TxtLocalizacao.Text = "Cancelado em: " + Mid(row.Item("data_cancelamento").ToString, 1, 10)
                    End If

                End With
            Else
                flag = "Erro"
            End If
            Return flag
        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Fills the property fields from the tb_cadastro_iptu row for both the year and the cadastro.
    ''' It returns "" when found and "Erro" when not found or on an exception, without a message
    ''' box.
    ''' </summary>
    Function BuscaDadosIptu(ByVal exercicio As Integer, ByVal cadastro As Double)
        Try
            Dim wflag As String = ""
            LimparDados()
            Dim ds As New DataSet
            ' The year is part of the key, so a cadastro with no row for that exercicio is
            ' reported as not found even if other years exist.
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            da.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            da.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            da.Fill(ds)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = ds.Tables(0).Rows(0)
                With FrmCertidaoNegativaVarios
                    .TxtInscricao_Municipal.Text = row.Item("inscricao").ToString
                    .TxtRegistro_Cartorio.Text = row.Item("registro_cartorio").ToString
                    If Not IsDBNull(row.Item("data_construcao")) Then
                        .TxtDataAbertura.Text = row.Item("data_construcao").ToString
                    End If
                    .TxtContribuinte.Text = row.Item("contribuinte").ToString
                    .TxtNomeContribuinte.Text = BuscaNomeContribuinte(.TxtContribuinte.Text)
                    ' The street, uf and cidade codes are passed as text and converted back to
                    ' Integer by the callee. A NULL becomes empty text, the conversion fails, and
                    ' the Catch returns "Erro".
                    .TxtEnderecoImovel.Text = BuscaLogradouro(row.Item("codigo_logradouro").ToString)
                    .TxtNumero.Text = row.Item("numero").ToString
                    .TxtBairro.Text = row.Item("bairro").ToString
                    .TxtQuadra.Text = row.Item("quadra").ToString
                    .TxtLote.Text = row.Item("lote_escritura").ToString
                    .TxtUf.Text = BuscaEstado(row.Item("uf").ToString)
                    .TxtCidade.Text = BuscaCidade(row.Item("cidade").ToString)
                    .TxtCep.Text = row.Item("cep").ToString
                    If IsDBNull(row.Item("valor_venal_territorial")) Then
                        ' A NULL amount is shown as "0" (the Integer 0 converted to text), not as
                        ' the "0,00" that LimparDados writes.
                        .TxtValorVTerritorial.Text = 0
                    Else
                        .TxtValorVTerritorial.Text = row.Item("valor_venal_territorial").ToString
                    End If
                    If IsDBNull(row.Item("valor_venal_predial")) Then
                        .TxtValorVPredial.Text = 0
                    Else
                        .TxtValorVPredial.Text = row.Item("valor_venal_predial").ToString
                    End If
                    If IsDBNull(row.Item("terreno")) Then
                        .TxtTerreno.Text = 0
                    Else
                        .TxtTerreno.Text = row.Item("terreno").ToString
                    End If
                    If IsDBNull(row.Item("edificacao")) Then
                        .TxtEdificacao.Text = 0
                    Else
                        .TxtEdificacao.Text = row.Item("edificacao").ToString
                    End If
                    If IsDBNull(row.Item("testada_imovel")) Then
                        .TxtTestadaPrincipal.Text = 0
                    Else
                        .TxtTestadaPrincipal.Text = row.Item("testada_imovel").ToString
                    End If
                    If IsDBNull(row.Item("compromissario")) Then
                        .TxtCompromissario.Text = ""
                    Else
                        .TxtCompromissario.Text = row.Item("compromissario").ToString
                    End If
                End With
            Else
                wflag = "Erro"
            End If
            Return wflag
        Catch ex As Exception
            Return "Erro"
        End Try
    End Function
    ''' <summary>
    ''' Returns the taxpayer's name, or "" when the name is NULL. It returns "Erro" when no row
    ''' matches (Rows(0) throws) or the query fails, so that text can end up in the name box.
    ''' </summary>
    Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)
        Try
            Dim wflag As String = ""

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            da.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("nome")) Then
                wflag = row.Item("nome").ToString
            End If
            Return wflag


        Catch ex As Exception
            Return "Erro"

        End Try

    End Function
    ''' <summary>
    ''' Streets with dt_exclusao set are not found, and they yield an empty address text.
    ''' </summary>
    Function BuscaLogradouro(ByVal codigo As Integer)
        Try
            Dim wflag As String = ""

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            ' A row with a NULL nome also yields "".
            If Not IsDBNull(row.Item("nome")) Then
                wflag = row.Item("nome").ToString
            End If

            Return wflag

        Catch ex As Exception
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Counts unpaid installments (parcela &gt; 0) for one record that fell due on or before
    ''' datalimite. Any debt code is included. It returns the count, or "Erro" on failure.
    ''' </summary>
    Function ConsultaDebito(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim wsistema As Integer
            wsistema = sistema
            ' For sistema 3, rows stored under sistema 8 are counted too. Otherwise both
            ' parameters get the same value, and the OR matches just one system. For example,
            ' sistema 3 matches 3 or 8, and sistema 2 matches only 2.
            If sistema = 3 Then wsistema = 8

            Dim total As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = wsistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim rowT As DataRow = ds.Tables(0).Rows(0)
            ' The count's text is converted back to Integer when it is assigned to total.
            total = rowT(0).ToString
            Return total
        Catch ex As Exception
            Return "Erro"

        End Try


    End Function
    ''' <summary>
    ''' Counts overdue unpaid installments of records linked to this one through
    ''' tb_vinculo_cadastros, where a link can name this record on either side. It stops querying at
    ''' the first link that has any such installment and returns that count. It returns 0 when there
    ''' are no active links or none has debt, and "Erro" on failure.
    ''' </summary>
    Function ConsultaDebitoVinculado(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim total As Integer = 0
            Dim ds As New DataSet
            Dim wcadastro As Double = 0
            Dim wsistemaorig As Integer = sistema
            Dim dsVinculo As New DataSet
            Dim daVinculo As New SqlClient.SqlDataAdapter("Select * from tb_vinculo_cadastros where ((sistema_origem=@sistema and cadastro_origem=@cadastro) or (sistema_vinculado=@sistema and cadastro_vinculado=@cadastro)) and data_exclusao is null", conn)
            daVinculo.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            daVinculo.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            daVinculo.Fill(dsVinculo)
            For Each row As DataRow In dsVinculo.Tables(0).Rows
                ' Once a link has returned a nonzero count, later rows are skipped, so the result
                ' is the first link's count, not a sum.
                If total = 0 Then
                    ' The side matching this record's sistema and cadastro is taken as this record,
                    ' and the other side's sistema and cadastro are queried. sistema itself is
                    ' overwritten with the linked side's value, while every iteration compares
                    ' against the original value kept in wsistemaorig.
                    If row("sistema_origem").ToString = wsistemaorig AndAlso CDbl(row("cadastro_origem")) = seqsistema Then
                        sistema = row("sistema_vinculado").ToString
                        wcadastro = row("cadastro_vinculado").ToString
                    Else
                        sistema = row("sistema_origem").ToString
                        wcadastro = row("cadastro_origem").ToString
                    End If
                    Dim wsistema As Integer
                    Dim wsistema1 As Integer
                    wsistema = sistema
                    wsistema1 = sistema
                    ' Codes 3 and 4 widen to three codes each: 3 to 3, 8 and 4, and 4 to 4, 8 and
                    ' 3. Any other code sends the same value in all three parameters.
                    If sistema = 3 Or sistema = 4 Then
                        wsistema = 8
                        If sistema = 3 Then
                            wsistema1 = 4
                        Else
                            wsistema1 = 3
                        End If
                    End If

                    Dim sql As String = ""
                    ' This count is narrower than ConsultaDebito: only rows with cddivida = 0 and
                    ' due strictly before datalimite, so an installment due exactly on that day is
                    ' not counted.
                    sql = "Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1 or sistema=@sistema2) and seqsistema=@seqsistema and cddivida=0 and pagamento is null and vencimento < @vencimento and parcela > 0"

                    Dim da As New SqlClient.SqlDataAdapter(sql, conn)
                    da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = wsistema
                    da.SelectCommand.Parameters.Add("@sistema2", SqlDbType.Int).Value = wsistema1
                    da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wcadastro
                    da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
                    ' Fill appends rows to an existing table. Clearing it first makes Rows(0) the
                    ' count for this link and not one from an earlier iteration.
                    ds.Clear()
                    da.Fill(ds)
                    Dim rowT As DataRow = ds.Tables(0).Rows(0)
                    total = rowT(0).ToString
                End If
            Next

            Return total
        Catch ex As Exception
            Return "Erro"

        End Try


    End Function
    ''' <summary>
    ''' Counts unpaid installments with cddivida &gt; 0 that fell due on or before datalimite.
    ''' Unlike the other counts, it matches only the exact sistema code, with no 3/8 widening. It
    ''' returns "Erro" on failure.
    ''' </summary>
    Function ConsultaDebitoParcelamento(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim total As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            total = row(0).ToString
            Return total
        Catch ex As Exception
            Return "Erro"

        End Try


    End Function
    ''' <summary>
    ''' Copies every unpaid installment with cddivida &gt; 0 that falls due after datalimite into
    ''' tb_certidao_positiva under id_certidao. The row's original values are stored with no
    ''' adjustment.
    ''' </summary>
    Sub GravaDebitoParcelamentoFut(ByVal id_certidao As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim wsistema As Integer
            Dim wsistema1 As Integer
            wsistema = sistema
            wsistema1 = sistema
            ' The same family widening as in ConsultaDebitoVinculado: 3 also matches 8 and 4, and
            ' 4 also matches 8 and 3.
            If sistema = 3 Or sistema = 4 Then
                wsistema = 8
                If sistema = 3 Then
                    wsistema1 = 4
                Else
                    wsistema1 = 3
                End If
            End If
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1 or sistema=@sistema2) and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento > @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = wsistema
            da.SelectCommand.Parameters.Add("@sistema2", SqlDbType.Int).Value = wsistema1
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows
                Dim cmd As New SqlClient.SqlCommand("", conn)
                ' Column values are bound as text and converted to each SqlDbType when the command
                ' runs, so a NULL column becomes empty text and fails that conversion.
                cmd.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento)"
                cmd.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = row("sistema").ToString
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row("seqsistema").ToString
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = row("ano").ToString
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = row("mes").ToString
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = row("parcela").ToString
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = row("cddivida").ToString
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = row("cdsubdivida").ToString
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = row("vencimento").ToString
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = row("valor").ToString
                cmd.Connection = conn
                ' Each row is inserted and the connection closed on its own, without a
                ' transaction. A failure partway keeps the rows already written, and the exception
                ' goes to the caller.
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            Next
        Catch ex As Exception
            Throw ex

        End Try


    End Sub
    ''' <summary>
    ''' Writes every unpaid installment due on or before datalimite into tb_certidao_positiva. Each
    ''' row carries the correction, fine and interest amounts computed up to validade, and the
    ''' resulting updated value. For sistema 3, rows under sistema 8 are included.
    ''' </summary>
    Sub GravaDebitoParcelamentoFut1(ByVal id_certidao As Double, ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date, ByVal validade As Date)
        Try
            Dim wsistema As Integer
            wsistema = sistema
            If sistema = 3 Then wsistema = 8
            'calculos
            Dim wvalor_atualizado As Decimal = 0
            Dim wcorrecao As Decimal = 0
            Dim wmulta As Decimal = 0
            Dim wjuros As Decimal = 0
            Dim wdias As Integer = 0
            Dim wvalor_correcao As Decimal = 0
            Dim wcalculo_multa As String = ""
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = wsistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            For Each row As DataRow In ds.Tables(0).Rows

                ' The "S" flag passed to the fine and interest calculations is set only for
                ' installments that have a data_inscricao_divida.
                If IsDBNull(row("data_inscricao_divida")) Then
                    wcalculo_multa = ""
                Else
                    wcalculo_multa = "S"
                End If

                wvalor_correcao = row("valor")
                wcorrecao = objGeral.CalculaCorrecao(row("vencimento"), validade, wvalor_correcao)
                ' The updated value is built in steps: original value, plus correction, then plus
                ' fine, then plus interest. For example, 100 with a correction of 5 gives 105
                ' here.
                wvalor_atualizado = wvalor_correcao + wcorrecao

                wdias = DateDiff(DateInterval.Day, row("vencimento"), validade)
                If wdias <= 2 Then
                    Dim wdia As Integer
                    wdia = Weekday(row("vencimento"))
                    If wdia = 1 Or wdia = 7 Then
                        ' An installment due on a Sunday (Weekday 1) or Saturday (Weekday 7) with
                        ' two or fewer days to validade is treated as 0 days late. For example,
                        ' due on a Saturday with validade the next Monday gives 2 days, which
                        ' becomes 0.
                        wdias = 0
                    End If
                End If
                ' The fine is computed on the corrected value. If it were 2.10 in the 105 example,
                ' the running total becomes 107.10.
                wmulta = objGeral.CalculaMulta(row("vencimento"), validade, wvalor_atualizado, wdias, wcalculo_multa, 0, wvalor_correcao)
                wvalor_atualizado = wvalor_atualizado + wmulta

                ' When WkAcumulaMulta starts with "1", interest is computed on the value without
                ' the fine (105 in the example). Otherwise it is computed on the value that
                ' includes the fine (107.10).
                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                    wjuros = objGeral.CalculaJuros(row("vencimento"), validade, wvalor_atualizado - wmulta, wdias, wcalculo_multa, 0)
                Else
                    wjuros = objGeral.CalculaJuros(row("vencimento"), validade, wvalor_atualizado, wdias, wcalculo_multa, 0)
                End If
                wvalor_atualizado = wvalor_atualizado + wjuros

                Dim cmd As New SqlClient.SqlCommand("", conn)
                ' The row stores the original valor and vencimento next to each computed part, so
                ' the parts can be summed back to valor_atualizado.
                cmd.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,correcao,multa,juros,valor_atualizado) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@correcao,@multa,@juros,@valor_atualizado)"
                cmd.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = row("sistema").ToString
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = row("seqsistema").ToString
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = row("ano").ToString
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = row("mes").ToString
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = row("parcela").ToString
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = row("cddivida").ToString
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = row("cdsubdivida").ToString
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = row("vencimento").ToString
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = row("valor").ToString
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = wcorrecao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = wmulta
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = wjuros
                cmd.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = wvalor_atualizado

                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            Next
        Catch ex As Exception
            Throw ex

        End Try


    End Sub
    ''' <summary>
    ''' Counts unpaid installments with cddivida &gt; 0 that fall due after datalimite, for the
    ''' exact sistema only. It is the count counterpart of the rows that GravaDebitoParcelamentoFut
    ''' copies, apart from the family widening. It returns "Erro" on failure.
    ''' </summary>
    Function ConsultaDebitoParcelamentoFut(ByVal sistema As Integer, ByVal seqsistema As Double, ByVal datalimite As Date)
        Try
            Dim total As Integer = 0
            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento > @vencimento and parcela > 0", conn)
            da.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            da.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            da.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            total = row(0).ToString
            Return total
        Catch ex As Exception
            Return "Erro"

        End Try


    End Function
    ''' <summary>
    ''' Returns "" for a NULL name or when cidadeid does not exist.
    ''' </summary>
    Function BuscaCidade(ByVal codigo As Integer)
        Try
            Dim wflag As String = ""

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("cidnome")) Then
                wflag = row.Item("cidnome").ToString
            End If

            Return wflag

        Catch ex As Exception
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Returns the state abbreviation, or "" when it is NULL or estadoid does not exist.
    ''' </summary>
    Function BuscaEstado(ByVal codigo As Integer)
        Try
            Dim wflag As String = ""

            Dim ds As New DataSet
            Dim da As New SqlClient.SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            da.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            da.Fill(ds)
            Dim row As DataRow = ds.Tables(0).Rows(0)
            If Not IsDBNull(row.Item("estadosigla")) Then
                wflag = row.Item("estadosigla").ToString
            End If

            Return wflag

        Catch ex As Exception
            Return ""

        End Try

    End Function
    ''' <summary>
    ''' Binds CmbContribuinteCons with its own DataSet instead of sharing CmbContribuinte's. Two
    ''' combos bound to the same source in one form would share a CurrencyManager and move their
    ''' selections together.
    ''' </summary>
    Sub AlimentaContribuinteCons()
        Try
            Dim da As New SqlClient.SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim ds As New DataSet
            da.Fill(ds)
            With FrmCertidaoNegativaVarios
                .CmbContribuinteCons.DataSource = ds.Tables(0).DefaultView
                .CmbContribuinteCons.DisplayMember = "nome"
                .CmbContribuinteCons.ValueMember = "codigo"
            End With
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the tb_certidao_negativa row with this id. There is no Try, so a failed open or
    ''' delete raises to the caller and leaves conn as it was.
    ''' </summary>
    Sub DeletaRegistro(ByVal id As Integer)
        Dim cmd As SqlClient.SqlCommand
        cmd = New SqlClient.SqlCommand("", conn)
        cmd.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmd.CommandText = "delete from tb_certidao_negativa WHERE id = " & id
        cmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Loads one tb_certidao_intervalo_cad row into the form by its id. There is no Try, so an id
    ''' that does not exist makes Rows(0) throw to the caller after the form has been reset.
    ''' </summary>
    Sub Carregar(ByVal numero_guia As Integer)
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter("Select * from tb_certidao_intervalo_cad where id = @numero_guia", conn)
        ' The form is reset first so that fields the interval record lacks, such as the address
        ' and value fields, show blank or zero defaults.
        Limpar()
        da.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        da.Fill(ds)
        Dim row As DataRow = ds.Tables(0).Rows(0)
        With FrmCertidaoNegativaVarios
            .TxtId.Text = row.Item("id").ToString
            .TxtExercicio.Text = row.Item("exercicio").ToString
            .TxtNr_Certidao.Text = row.Item("certidao_ini").ToString
            .TxtNr_CertidaoFinal.Text = row.Item("certidao_fin").ToString
            .TxtCod_Contrib_Requerente.Text = row.Item("contribuinte_req").ToString
            ' The requester is set both in the text box and as the combo's selected value, so the
            ' combo shows the matching name when that code is in its list.
            .CmbContribuinte.SelectedValue = row.Item("contribuinte_req").ToString
            .TxtFinalidade.Text = row.Item("finalidade").ToString
            .TxtNumero_Protocolo.Text = row.Item("protocolo").ToString
            .TxtDataEmissao.Text = row.Item("data_emissao").ToString
            .TxtValidade.Text = row.Item("validade").ToString
            .CmbSistema.SelectedValue = row.Item("sistema").ToString
            .TxtCadastro.Text = row.Item("cadastro_ini").ToString
            .TxtCadastroFinal.Text = row.Item("cadastro_fin").ToString

        End With
    End Sub
    ''' <summary>
    ''' Lists batch certificate runs from tb_certidao_intervalo_cad whose emission date lies in the
    ''' inclusive range, joined with the requester's name. The list is optionally limited to one
    ''' requester code. Any error other than the fill's message box is swallowed, leaving the grid
    ''' as it was.
    ''' </summary>
    Sub AlimentaGrid(ByVal grid As DataGridView, ByVal datainicial As String, ByVal datafinal As String, ByVal contribuinte As String)
        Try
            'Carrega GRID
            Dim dsGrid As New DataSet
            Dim sql As String
            Dim wDataFinal As String
            Dim daGrid As SqlClient.SqlDataAdapter
            wDataFinal = Mid(datafinal, 7, 4) + Mid(datafinal, 3, 3) + Mid(datafinal, 1, 2)
            ' An empty contribuinte selects the query without the requester filter, and the
            ' @contribuinte parameter is added only for the other query.
            If contribuinte = "" Then
                sql = "SELECT tb1.id,tb1.exercicio,tb1.certidao_ini,tb1.certidao_fin,tb1.data_emissao,tb1.contribuinte_req," _
                                 + "tb2.nome,tb1.sistema,tb1.cadastro_ini,tb1.cadastro_fin FROM tb_certidao_intervalo_cad as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_req = tb2.codigo  where tb1.data_emissao BETWEEN " _
                                  + "@datainicial and @datafinal" _
                                  + " order by tb1.data_emissao"
            Else
                sql = "SELECT tb1.id,tb1.exercicio,tb1.certidao_ini,tb1.certidao_fin,tb1.data_emissao,tb1.contribuinte_req," _
                                + "tb2.nome,tb1.sistema,tb1.cadastro_ini,tb1.cadastro_fin FROM tb_certidao_intervalo_cad as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_req = tb2.codigo  where tb1.data_emissao BETWEEN " _
                                + "@datainicial and @datafinal" _
                                + " and tb1.contribuinte_req = @contribuinte" +
                                " order by tb1.data_emissao"
            End If

            Dim dbcommandGrid As New SqlClient.SqlCommand(sql, conn)
            ' The dd/mm/yyyy input is rearranged by position: Mid 7–10 gives yyyy, Mid 3–6 gives
            ' "/mm/", and Mid 1–2 gives dd, which makes "yyyy/mm/dd". That text is sent as VarChar
            ' and converted by the server when compared with data_emission in the BETWEEN.
            dbcommandGrid.Parameters.Add("@datainicial", SqlDbType.VarChar, 10).Value = Mid(datainicial, 7, 4) + Mid(datainicial, 3, 4) + Mid(datainicial, 1, 2)
            dbcommandGrid.Parameters.Add("@datafinal", SqlDbType.VarChar, 10).Value = Mid(datafinal, 7, 4) + Mid(datafinal, 3, 4) + Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                dbcommandGrid.Parameters.Add("@contribuinte", SqlDbType.VarChar, 20).Value = contribuinte
            End If
            Try
                Try
                    If conn.State = ConnectionState.Closed Then conn.Open()
                    daGrid = New SqlClient.SqlDataAdapter(dbcommandGrid)
                    dsGrid.EnforceConstraints = False

                    ' EnforceConstraints is turned off before the fill, so schema constraints are
                    ' not enforced on the loaded rows.
                    daGrid.Fill(dsGrid)
                Catch oleExc As OleDb.OleDbException

                    Dim Erro As OleDb.OleDbException

                    Erro = oleExc

                    Throw New Exception("Erro BD : " + Erro.Message)
                Catch ex As Exception

                    Dim Erro As Exception
                    Erro = ex
                    ' A fill error is shown and then execution goes on. With no table filled,
                    ' Tables(0) below throws, and the outer Catch ends the method silently.
                    MsgBox(Erro.Message)
                End Try
            Finally
                ' The Finally closes conn and disposes the command whether the fill succeeded or
                ' not.
                conn.Close()
                dbcommandGrid.Dispose()
            End Try

            ' Binding uses the DataSet plus the table's name as DataMember, so the grid shows the
            ' first table the fill produced.
            grid.DataSource = dsGrid
            grid.DataMember = dsGrid.Tables(0).ToString

            ' Column indexes follow the SELECT list order: id, exercicio, certidao_ini,
            ' certidao_fin, data_emissao, contribuinte_req, nome, sistema, cadastro_ini,
            ' cadastro_fin. Reordering the query requires changing these widths and the headers
            ' below.
            grid.Columns(0).Width = 0
            grid.Columns(1).Width = 80
            grid.Columns(2).Width = 115
            grid.Columns(3).Width = 115
            grid.Columns(4).Width = 70
            grid.Columns(5).Width = 70
            grid.Columns(6).Width = 250
            grid.Columns(7).Width = 80
            grid.Columns(8).Width = 100
            grid.Columns(9).Width = 100
            'RENOMEIA OS CABEC DO GRID 

            grid.Columns(0).HeaderText = "id"
            ' Headers are set by the same positions as the widths, with index 0 labeled "id".
            grid.Columns(1).HeaderText = "Exercicio"
            grid.Columns(2).HeaderText = "Nr. Certidão Ini."
            grid.Columns(3).HeaderText = "Nr. Certidão Final"
            grid.Columns(4).HeaderText = "Dt. Emissão"
            grid.Columns(5).HeaderText = "Requerente"
            grid.Columns(6).HeaderText = "Nome"
            grid.Columns(7).HeaderText = "Sistema"
            grid.Columns(8).HeaderText = "Cadastro Ini."
            grid.Columns(9).HeaderText = "Cadastro Fin."
        Catch ex As Exception
        End Try
        '***Fim Grid
    End Sub

End Class
