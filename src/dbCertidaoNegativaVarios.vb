Imports System.Data.SqlClient

''' <summary>
''' Data layer for the FrmCertidaoNegativaVarios screen. It reads and writes the form's controls
''' directly through the form's default instance. Combos are filled by the Alimenta* methods, and
''' BuscaDados loads one registration into the text boxes. The Consulta* functions count unpaid
''' instalments. Gravar stores a certificate row, and the GravaDebito* methods store debt rows in
''' tb_certidao_positiva under an id_certidao. GravarCertidao records a whole batch, and
''' AlimentaGrid and Carregar list and reload batches. Every method uses the same shared conn
''' object, opening it only when it is closed and closing it after each command.
''' </summary>
Public Class dbCertidaoNegativaVarios

    ' Declaração da objeto dbgeral
    Protected objGeral As dbGeral

    ' Construtor da classe
    Sub New()
        ' objGeral is used only by GravaDebitoParcelamentoFut1, for the correction, fine and
        ' interest figures it writes on each overdue row.
        objGeral = New dbGeral
    End Sub


    ''' <summary>
    ''' Fills the system combo from tb_sistemas, ordered by code. Any failure is swallowed, so the
    ''' combo simply stays empty.
    ''' </summary>
    Sub AlimentaSistema()
        Try

            ' The display column joins code and description as "code - description" while the
            ' bound value stays the numeric codigo.
            Dim sqlCmb As New SqlDataAdapter("SELECT  codigo,(cast(codigo as varchar) + ' - ' +  cast(descricao as varchar(max))) as coluna12   FROM tb_sistemas order by codigo", conn)
            Dim dsCmb As New DataSet
            sqlCmb.Fill(dsCmb)
            FrmCertidaoNegativaVarios.CmbSistema.DataSource = dsCmb.Tables(0).DefaultView
            FrmCertidaoNegativaVarios.CmbSistema.DisplayMember = "coluna12"
            FrmCertidaoNegativaVarios.CmbSistema.ValueMember = "codigo"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Computes the next certificate number for a fiscal year as the highest nr_certidao stored for
    ''' that exercicio plus one. It returns 1 when the year has no certificates yet, and also when
    ''' any query fails.
    ''' </summary>
    Function codigoautomatico(ByVal exercicio As Integer)

        Try
            Dim cmdcodigo As New SqlCommand("", conn)
            cmdcodigo.CommandText = "Select count(*) from tb_certidao_negativa where exercicio = " & exercicio & ""
            cmdcodigo.Connection = conn
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim qtd As Integer = cmdcodigo.ExecuteScalar
            conn.Close()
            ' The count runs first because MAX over zero rows returns NULL, and adding 1 to a
            ' DBNull would throw. With no rows the method goes straight to the Else branch and
            ' returns 1 instead.
            If qtd > 0 Then
                cmdcodigo.CommandText = "Select max(nr_certidao) from tb_certidao_negativa where exercicio = " & exercicio & ""
                cmdcodigo.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim codigo As Integer
                ' Worked case: if the highest nr_certidao stored for the exercicio is 57,
                ' ExecuteScalar returns 57 and the function returns 58.
                codigo = cmdcodigo.ExecuteScalar + 1
                conn.Close()
                Return codigo
            Else
                Return 1
            End If
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Clears only the owner and property fields that BuscaDados* fill, leaving the certificate
    ''' header untouched. Each loader calls it first, so values from a previously shown registration
    ''' never survive into the next one. Money and area boxes go back to "0,00", with a comma
    ''' decimal separator.
    ''' </summary>
    Sub LimparDados()
        FrmCertidaoNegativaVarios.TxtContribuinte.Text = ""
        FrmCertidaoNegativaVarios.TxtNomeContribuinte.Text = ""
        FrmCertidaoNegativaVarios.TxtEnderecoImovel.Text = ""
        FrmCertidaoNegativaVarios.TxtNumero.Text = ""
        FrmCertidaoNegativaVarios.TxtBairro.Text = ""
        FrmCertidaoNegativaVarios.TxtCep.Text = ""
        FrmCertidaoNegativaVarios.TxtCidade.Text = ""
        FrmCertidaoNegativaVarios.TxtUf.Text = ""
        FrmCertidaoNegativaVarios.TxtLocalizacao.Text = ""
        FrmCertidaoNegativaVarios.TxtInscricao_Municipal.Text = ""
        FrmCertidaoNegativaVarios.TxtRegistro_Cartorio.Text = ""
        FrmCertidaoNegativaVarios.TxtDataAbertura.Text = ""
        FrmCertidaoNegativaVarios.TxtDadosAdicionais.Text = ""
        FrmCertidaoNegativaVarios.TxtValorVTerritorial.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtValorVPredial.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtValorVenalTotal.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtQuadra.Text = ""
        FrmCertidaoNegativaVarios.TxtLote.Text = ""
        FrmCertidaoNegativaVarios.TxtTerreno.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtEdificacao.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtTestadaPrincipal.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtCompromissario.Text = ""
        FrmCertidaoNegativaVarios.TxtObservacao.Text = ""
    End Sub

    ''' <summary>
    ''' Full reset of the screen, header included. The exercicio is refilled from the global
    ''' WkExercicio, and the emission date is set to now. Carregar calls this before loading a
    ''' stored batch.
    ''' </summary>
    Sub Limpar()
        FrmCertidaoNegativaVarios.TxtConsulta.Text = ""
        FrmCertidaoNegativaVarios.TxtId.Text = ""
        FrmCertidaoNegativaVarios.TxtTipo.Text = ""
        FrmCertidaoNegativaVarios.TxtExercicio.Text = WkExercicio
        FrmCertidaoNegativaVarios.TxtNr_Certidao.Text = ""
        FrmCertidaoNegativaVarios.TxtNr_CertidaoFinal.Text = ""
        FrmCertidaoNegativaVarios.TxtCod_Contrib_Requerente.Text = ""
        FrmCertidaoNegativaVarios.TxtFinalidade.Text = ""
        FrmCertidaoNegativaVarios.TxtDataEmissao.Value = Now()
        ' Validity is the emission date plus one calendar month. DateTime.AddMonths clamps to the
        ' end of a shorter month, so an emission on the 31st ends on the last day of a 30-day next
        ' month.
        FrmCertidaoNegativaVarios.TxtValidade.Value = FrmCertidaoNegativaVarios.TxtDataEmissao.Value.Date.AddMonths(1)
        FrmCertidaoNegativaVarios.TxtContribuinte.Text = ""
        FrmCertidaoNegativaVarios.TxtNomeContribuinte.Text = ""
        ' All three combos get SelectedValue -1 here, along with the text boxes, so the
        ' requerente, consultation and system selections are reset as well.
        FrmCertidaoNegativaVarios.CmbContribuinte.SelectedValue = -1
        FrmCertidaoNegativaVarios.CmbContribuinteCons.SelectedValue = -1
        FrmCertidaoNegativaVarios.CmbSistema.SelectedValue = -1
        FrmCertidaoNegativaVarios.TxtCadastro.Text = ""
        FrmCertidaoNegativaVarios.TxtCadastroFinal.Text = ""
        FrmCertidaoNegativaVarios.TxtEnderecoImovel.Text = ""
        FrmCertidaoNegativaVarios.TxtNumero.Text = ""
        FrmCertidaoNegativaVarios.TxtBairro.Text = ""
        FrmCertidaoNegativaVarios.TxtCep.Text = ""
        FrmCertidaoNegativaVarios.TxtCidade.Text = ""
        FrmCertidaoNegativaVarios.TxtUf.Text = ""
        FrmCertidaoNegativaVarios.TxtLocalizacao.Text = ""
        FrmCertidaoNegativaVarios.TxtInscricao_Municipal.Text = ""
        FrmCertidaoNegativaVarios.TxtRegistro_Cartorio.Text = ""
        FrmCertidaoNegativaVarios.TxtDataAbertura.Text = ""
        FrmCertidaoNegativaVarios.TxtDadosAdicionais.Text = ""
        FrmCertidaoNegativaVarios.TxtNumero_Protocolo.Text = ""
        FrmCertidaoNegativaVarios.TxtValorVTerritorial.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtValorVPredial.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtValorVenalTotal.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtQuadra.Text = ""
        FrmCertidaoNegativaVarios.TxtLote.Text = ""
        FrmCertidaoNegativaVarios.TxtTerreno.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtEdificacao.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtTestadaPrincipal.Text = "0,00"
        FrmCertidaoNegativaVarios.TxtCompromissario.Text = ""
        FrmCertidaoNegativaVarios.TxtObservacao.Text = ""


    End Sub

    'Verificar se contribuinte existe na lista do municipio
    Function BuscaContribuinte(ByVal Contribuinte As Integer)

        ' Reports only whether a taxpayer code exists in tb_contribuinte. It returns "" when a row
        ' is found and "Erro" otherwise.
        Try

            Dim dsContrib As New DataSet

            Dim sqlContrib As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sqlContrib.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sqlContrib.Fill(dsContrib)

            ' The row is read only to test for existence. An unknown code leaves the table empty,
            ' so Rows(0) throws and the Catch turns that into "Erro".
            Dim dr As DataRow = dsContrib.Tables(0).Rows(0)

            Return ""

        Catch ex As Exception

            Return "Erro"

        End Try

    End Function

    'Salvar novo cadastro de certidão negativa
    Function Gravar(exercicio As Integer, nr_certidao As Double, cod_contrib_requerente As Integer, finalidade As String, dataemissao As Date, validade As Date, contribuinte As Integer, sistema As Integer, cadastro As Double, endereco_imovel As String, numero As String, bairro As String, cep As String, cidade As String, uf As String, localizacao As String, inscricao_municipal As String, data_abertura As String, dados_adicionais As String, numero_protocolo As String, valor_venal_predial As Decimal, valor_venal_territorial As Decimal, valor_venal_total As Decimal, registro_cartorio As String, quadra As String, lote_escritura As String, terreno As Decimal, edificacao As Decimal, testada_principal As Decimal, tipo As String, compromissario As String, observacao As String)
        ' Inserts one certificate into tb_certidao_negativa from the screen values. The issue
        ' timestamp and the current user come from Now() and the global WkCodUsuario, not from the
        ' arguments.
        Dim cmd As New SqlCommand("", conn)
        Dim cont As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_certidao_negativa(exercicio,nr_certidao,cod_contrib_requerente,finalidade,dataemissao,validade,contribuinte,sistema,cadastro,endereco_imovel,numero,bairro,cep,cidade,uf,localizacao,inscricao_municipal,data_abertura,dados_adicionais,numero_protocolo,valor_venal_predial,valor_venal_territorial,valor_venal_total,emissao,codusuario,registro_cartorio,quadra,lote_escritura,terreno,edificacao,testada_principal,tipo,compromissario, observacao) values (" & _
            "@exercicio,@nr_certidao,@cod_contrib_requerente,@finalidade,@dataemissao,@validade,@contribuinte,@sistema,@cadastro,@endereco_imovel,@numero,@bairro,@cep,@cidade,@uf,@localizacao,@inscricao_municipal,@data_abertura,@dados_adicionais,@numero_protocolo,@valor_venal_predial,@valor_venal_territorial,@valor_venal_total,@emissao,@codusuario,@registro_cartorio,@quadra,@lote_escritura,@terreno,@edificacao,@testada_principal,@tipo,@compromissario, @observacao)"


            cmd.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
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
            ' SqlDbType.Date drops the time part, so emissao records only the day of saving.
            ' GravarCertidao, by contrast, sends data_geracao as DateTime.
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

            ' The connection must stay open between the insert and fIdentity. @@IDENTITY is per
            ' session, and fIdentity's Fill reuses an already open connection, so the identity
            ' read belongs to this insert. Closing first would make fIdentity read from a fresh
            ' session.
            If conn.State = ConnectionState.Closed Then conn.Open()
            Dim iDReg As Double = cmd.ExecuteNonQuery
            If iDReg > 0 Then
                iDReg = fIdentity()
            End If

            conn.Close()
            ' Returns the identity fIdentity gives back after a successful insert, or -99 if that
            ' read fails. If no row was inserted it returns 0, the affected-row count, and it
            ' returns "Erro" on any exception.
            Return iDReg

        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    ''' <summary>
    ''' Records one batch of certificates in tb_certidao_intervalo_cad. A batch is a registration
    ''' range cadastro_ini..cadastro_fin for a system, paired with the certificate number range
    ''' certidao_ini..certidao_fin. It returns "" on success, or shows the exception message and
    ''' returns "Erro".
    ''' </summary>
    Function GravarCertidao(data_emissao As Date, validade As Date, contribuinte_req As Double, finalidade As String, protocolo As String, sistema As Integer, cadastro_ini As Double, cadastro_fin As Double, certidao_ini As Double, certidao_fin As Double, exercicio As Integer)
        Dim cmd As New SqlCommand("", conn)
        Dim cont As Integer = 0
        Try
            cmd.CommandText = "INSERT INTO tb_certidao_intervalo_cad(data_emissao,validade,contribuinte_req,finalidade,protocolo,sistema,cadastro_ini,cadastro_fin,certidao_ini,certidao_fin,exercicio,usuario,data_geracao) values (" & _
            "@data_emissao,@validade,@contribuinte_req,@finalidade,@protocolo,@sistema,@cadastro_ini,@cadastro_fin,@certidao_ini,@certidao_fin,@exercicio,@usuario,@data_geracao)"

            cmd.Parameters.Add("@data_emissao", SqlDbType.Date).Value = data_emissao
            cmd.Parameters.Add("@validade", SqlDbType.Date).Value = validade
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
            ' data_geracao keeps the full date and time of saving, while data_emissao and validade
            ' are stored as plain dates. The saving user comes from WkCodUsuario.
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

    ''' <summary>
    ''' Reads the last identity value generated on the current session of conn. If the result is
    ''' NULL or the query fails, Int32.Parse or the Fill throws and the function returns -99, which
    ''' callers receive instead of an id.
    ''' </summary>
    Function fIdentity() As Integer
        Try
            Dim dsIdentity As New DataSet
            Dim sqlId As New SqlDataAdapter("Select @@IDENTITY", conn)
            sqlId.Fill(dsIdentity)
            Return Int32.Parse(dsIdentity.Tables(0).Rows(0).Item(0).ToString)

        Catch ex As Exception
            Return -99

        End Try
    End Function

    ''' <summary>
    ''' Binds the requerente combo to active taxpayers (no dt_exclusao), sorted by name, showing
    ''' nome and returning codigo. Errors leave the combo unbound without any message.
    ''' </summary>
    Sub AlimentaContribuinte()

        Try

            Dim sqlCmb As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dsCmb As New DataSet
            sqlCmb.Fill(dsCmb)
            FrmCertidaoNegativaVarios.CmbContribuinte.DataSource = dsCmb.Tables(0).DefaultView
            FrmCertidaoNegativaVarios.CmbContribuinte.DisplayMember = "nome"
            FrmCertidaoNegativaVarios.CmbContribuinte.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub


    'Buscar dados
    Public Function BuscaDados(exercicio As Integer, sistema As Integer, cadastro As Double, wrequerente As Double)

        ' Dispatches to the loader for the chosen system, using the codes marked in the branches
        ' below. Codes 1, 2 and 3/4 look up cadastro, while 6 and 100 look up the requerente's own
        ' record. Any other code loads nothing and returns "".
        Try
            Dim wRet As String = ""

            If sistema = 1 Then 'Água
                wRet = BuscaDadosAgua(cadastro)
            ElseIf sistema = 2 Then 'IPTU
                wRet = BuscaDadosIptu(exercicio, cadastro)
            ElseIf sistema = 3 Or sistema = 4 Then 'Fiscal
                wRet = BuscaDadosFiscal(cadastro)
            ElseIf sistema = 6 Or sistema = 100 Then 'Requerente
                ' For these two codes the cadastro number is ignored and the requerente code is
                ' looked up in tb_contribuinte instead.
                wRet = BuscaDadosContribuinte(wrequerente)
            End If

            Return wRet

        Catch ex As Exception
            Return "Erro"

        End Try

    End Function

    'Buscar dados na tb_cadligagua
    Public Function BuscaDadosAgua(cadastro As Double)

        ' Loads a water connection from tb_cadlig_agua by cadastro and fills owner and address
        ' fields. The owner name comes from tb_contribuinte, and street, state and city come from
        ' their code tables. Returns "" when found and "Erro" when not found; an exception shows a
        ' message box before returning "Erro".
        Try
            Dim wRet As String = ""

            Call LimparDados()

            Dim dsLig As New DataSet

            Dim sqlLig As New SqlDataAdapter("Select * from tb_cadlig_agua where cadastro = @cadastro", conn)
            sqlLig.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqlLig.Fill(dsLig)

            If dsLig.Tables(0).Rows.Count > 0 Then
                'Cadastro encontrado
                Dim dr As DataRow = dsLig.Tables(0).Rows(0)

                FrmCertidaoNegativaVarios.TxtContribuinte.Text = dr("contribuinte").ToString
                ' BuscaNomeContribuinte takes an Integer, so the text just written is converted
                ' back. An empty contribuinte column makes that conversion throw and ends in the
                ' Catch.
                FrmCertidaoNegativaVarios.TxtNomeContribuinte.Text = BuscaNomeContribuinte(FrmCertidaoNegativaVarios.TxtContribuinte.Text)
                FrmCertidaoNegativaVarios.TxtEnderecoImovel.Text = BuscaLogradouro(dr("cod_logradouro"))
                FrmCertidaoNegativaVarios.TxtNumero.Text = dr("numero").ToString
                FrmCertidaoNegativaVarios.TxtBairro.Text = dr("bairro").ToString

                ' BuscaEstado and BuscaCidade take Integer codes, and a DBNull cannot be
                ' converted. The null checks leave those boxes empty, as LimparDados left them,
                ' instead of aborting the whole load.
                If IsDBNull(dr("uf")) = False Then
                    FrmCertidaoNegativaVarios.TxtUf.Text = BuscaEstado(dr("uf"))
                End If
                If IsDBNull(dr("cidade")) = False Then
                    FrmCertidaoNegativaVarios.TxtCidade.Text = BuscaCidade(dr("cidade"))
                End If
                FrmCertidaoNegativaVarios.TxtCep.Text = dr("cep").ToString

                wRet = ""
            Else
                'Cadastro não encontrado
                wRet = "Erro"
            End If

            ' wRet is "" only when the row was found. The screen can use that to tell a loaded
            ' registration from a missing one.
            Return wRet

        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"

        End Try

    End Function

    'Buscar dados de requerente
    Public Function BuscaDadosContribuinte(cadastro As Double)

        ' Loads the requerente's own address from tb_contribuinte. Unlike the other loaders, a
        ' missing code only shows "Cadastro não encontrado" and still returns "". Only an
        ' exception returns "erro", in lower case.
        Try

            Call LimparDados()

            Dim dsReq As New DataSet

            Dim sqlReq As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @cadastro", conn)
            sqlReq.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqlReq.Fill(dsReq)

            If dsReq.Tables(0).Rows.Count > 0 Then
                'Cadastro encontrado
                Dim dr As DataRow = dsReq.Tables(0).Rows(0)

                FrmCertidaoNegativaVarios.TxtContribuinte.Text = dr("codigo").ToString
                FrmCertidaoNegativaVarios.TxtNomeContribuinte.Text = dr("nome").ToString
                ' Here logradouro is copied as stored text. The other loaders translate a street
                ' code through BuscaLogradouro instead.
                FrmCertidaoNegativaVarios.TxtEnderecoImovel.Text = dr("logradouro").ToString
                FrmCertidaoNegativaVarios.TxtNumero.Text = dr("numero").ToString
                FrmCertidaoNegativaVarios.TxtBairro.Text = dr("bairro").ToString
                If IsDBNull(dr("uf")) = False Then
                    FrmCertidaoNegativaVarios.TxtUf.Text = BuscaEstado(dr("uf"))
                End If
                If IsDBNull(dr("cidade")) = False Then
                    FrmCertidaoNegativaVarios.TxtCidade.Text = BuscaCidade(dr("cidade"))
                End If
                FrmCertidaoNegativaVarios.TxtCep.Text = dr("cep").ToString

            Else
                'Cadastro não encontrado
                MsgBox("Cadastro não encontrado")
            End If

            Return ""

        Catch ex As Exception
            MsgBox(ex.Message)
            Return "erro"

        End Try

    End Function


    'Buscar dados fiscal
    Public Function BuscaDadosFiscal(cadastro As Double)

        ' Loads a business registration from tb_cadastro_fiscal, including municipal inscription,
        ' main activity and opening date. Returns "" when found and "Erro" when not; an exception
        ' shows a message box and returns "Erro".
        Try
            Dim wRet As String = ""

            Call LimparDados()

            Dim dsFiscal As New DataSet

            Dim sqlFiscal As New SqlDataAdapter("Select * from tb_cadastro_fiscal where cadastro = @cadastro", conn)
            sqlFiscal.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqlFiscal.Fill(dsFiscal)

            If dsFiscal.Tables(0).Rows.Count > 0 Then
                'Cadastro encontrado
                Dim dr As DataRow = dsFiscal.Tables(0).Rows(0)

                'puxando os dados para tela
                FrmCertidaoNegativaVarios.TxtContribuinte.Text = dr("contribuinte").ToString
                ' The name box holds the company name followed by its CPF/CNPJ, so its text is not
                ' a plain taxpayer name for this system.
                FrmCertidaoNegativaVarios.TxtNomeContribuinte.Text = dr("razaosocial").ToString & "  Cnpj/CPF: " & dr("cpfcnpj").ToString
                FrmCertidaoNegativaVarios.TxtDataAbertura.Text = dr("data_abertura").ToString
                FrmCertidaoNegativaVarios.TxtEnderecoImovel.Text = BuscaLogradouro(dr("logradouro"))
                FrmCertidaoNegativaVarios.TxtNumero.Text = dr("numero").ToString
                FrmCertidaoNegativaVarios.TxtBairro.Text = dr("bairro").ToString

                ' These two lookups have no DBNull check. A null uf or cidade makes the Integer
                ' conversion throw, and the Catch then shows the exception and returns "Erro",
                ' with the fields above already filled.
                FrmCertidaoNegativaVarios.TxtUf.Text = BuscaEstado(dr("uf"))
                FrmCertidaoNegativaVarios.TxtCidade.Text = BuscaCidade(dr("cidade"))
                FrmCertidaoNegativaVarios.TxtCep.Text = dr("cep").ToString
                FrmCertidaoNegativaVarios.TxtInscricao_Municipal.Text = dr("inscr_municipal").ToString

                FrmCertidaoNegativaVarios.TxtDadosAdicionais.Text = dr("atividade_principal").ToString

                ' A cancelled registration reuses the location box for the notice. Only the first
                ' 10 characters of the date's string form are kept, which is the date part in a
                ' dd/mm/yyyy culture.
                If IsDBNull(dr("data_cancelamento")) = False Then FrmCertidaoNegativaVarios.TxtLocalizacao.Text = "Cancelado em: " & Mid(dr("data_cancelamento").ToString, 1, 10)

            Else
                'Cadastro não encontrado
                wRet = "Erro"


            End If

            Return wRet

        Catch ex As Exception
            MsgBox(ex.Message)
            Return "Erro"

        End Try

    End Function


    'Buscar dados iptu
    Public Function BuscaDadosIptu(exercicio As Integer, cadastro As Double)

        ' Loads a property from tb_cadastro_iptu for the given fiscal year and cadastro, covering
        ' owner, address, registry data, block, lot, areas and assessed values. Returns "" when
        ' found and "Erro" when not found or on any exception. No message box is shown here.
        Try
            Dim wRet As String = ""

            Call LimparDados()

            Dim dsIptu As New DataSet

            Dim sqlIptu As New SqlDataAdapter("Select * from tb_cadastro_iptu where exercicio = @exercicio and cadastro = @cadastro", conn)
            sqlIptu.SelectCommand.Parameters.Add("@exercicio", SqlDbType.Int).Value = exercicio
            sqlIptu.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = cadastro
            sqlIptu.Fill(dsIptu)

            If dsIptu.Tables(0).Rows.Count > 0 Then
                'Cadastro encontrado
                Dim dr As DataRow = dsIptu.Tables(0).Rows(0)

                ' The construction date is shown in the box that other systems use for the opening
                ' date, and the property inscription goes into the municipal inscription box.
                FrmCertidaoNegativaVarios.TxtInscricao_Municipal.Text = dr("inscricao").ToString
                FrmCertidaoNegativaVarios.TxtRegistro_Cartorio.Text = dr("registro_cartorio").ToString
                If IsDBNull(dr("data_construcao")) = False Then
                    FrmCertidaoNegativaVarios.TxtDataAbertura.Text = dr("data_construcao").ToString
                End If
                FrmCertidaoNegativaVarios.TxtContribuinte.Text = dr("contribuinte").ToString
                FrmCertidaoNegativaVarios.TxtNomeContribuinte.Text = BuscaNomeContribuinte(FrmCertidaoNegativaVarios.TxtContribuinte.Text)
                ' Street, state and city codes are passed through ToString into Integer
                ' parameters. A null column becomes "", which cannot convert, so the Catch returns
                ' "Erro" with the fields above already filled.
                FrmCertidaoNegativaVarios.TxtEnderecoImovel.Text = BuscaLogradouro(dr("codigo_logradouro").ToString)
                FrmCertidaoNegativaVarios.TxtNumero.Text = dr("numero").ToString
                FrmCertidaoNegativaVarios.TxtBairro.Text = dr("bairro").ToString
                FrmCertidaoNegativaVarios.TxtQuadra.Text = dr("quadra").ToString
                FrmCertidaoNegativaVarios.TxtLote.Text = dr("lote_escritura").ToString

                FrmCertidaoNegativaVarios.TxtUf.Text = BuscaEstado(dr("uf").ToString)
                FrmCertidaoNegativaVarios.TxtCidade.Text = BuscaCidade(dr("cidade").ToString)

                FrmCertidaoNegativaVarios.TxtCep.Text = dr("cep").ToString
                ' A null value writes the Integer 0, which shows as "0" rather than the "0,00"
                ' that LimparDados writes. The same applies to the next four numeric fields.
                If IsDBNull(dr("valor_venal_territorial")) = True Then
                    FrmCertidaoNegativaVarios.TxtValorVTerritorial.Text = 0
                Else
                    FrmCertidaoNegativaVarios.TxtValorVTerritorial.Text = dr("valor_venal_territorial").ToString

                End If
                If IsDBNull(dr("valor_venal_predial")) = True Then
                    FrmCertidaoNegativaVarios.TxtValorVPredial.Text = 0
                Else
                    FrmCertidaoNegativaVarios.TxtValorVPredial.Text = dr("valor_venal_predial").ToString

                End If
                If IsDBNull(dr("terreno")) = True Then
                    FrmCertidaoNegativaVarios.TxtTerreno.Text = 0
                Else
                    FrmCertidaoNegativaVarios.TxtTerreno.Text = dr("terreno").ToString

                End If
                If IsDBNull(dr("edificacao")) = True Then
                    FrmCertidaoNegativaVarios.TxtEdificacao.Text = 0
                Else
                    FrmCertidaoNegativaVarios.TxtEdificacao.Text = dr("edificacao").ToString

                End If
                If IsDBNull(dr("testada_imovel")) = True Then
                    FrmCertidaoNegativaVarios.TxtTestadaPrincipal.Text = 0
                Else
                    FrmCertidaoNegativaVarios.TxtTestadaPrincipal.Text = dr("testada_imovel").ToString

                End If
                ' The compromissario box is cleared explicitly when the column is null, because
                ' otherwise it would keep whatever ToString of DBNull gives.
                If IsDBNull(dr("compromissario")) = True Then
                    FrmCertidaoNegativaVarios.TxtCompromissario.Text = ""
                Else
                    FrmCertidaoNegativaVarios.TxtCompromissario.Text = dr("compromissario").ToString

                End If

            Else
                'Cadastro não encontrado
                wRet = "Erro"


            End If

            Return wRet

        Catch ex As Exception
            Return "Erro"

        End Try

    End Function

    'Buscar nome do contribuinte
    Public Function BuscaNomeContribuinte(ByVal Contribuinte As Integer)

        ' Returns the taxpayer's name for a code. It returns "" when the name column is null and
        ' "Erro" when the code is not found, since Rows(0) then throws. Callers write the result
        ' straight into the name box, so an unknown owner shows as "Erro".
        Try
            Dim wRet As String = ""

            Dim dsContrib As New DataSet
            Dim sqlContrib As New SqlDataAdapter("Select * from tb_contribuinte where codigo = @contribuinte", conn)
            sqlContrib.SelectCommand.Parameters.Add("@contribuinte", SqlDbType.Int).Value = Contribuinte
            sqlContrib.Fill(dsContrib)

            Dim dr As DataRow = dsContrib.Tables(0).Rows(0)
            If IsDBNull(dr("nome")) = False Then
                wRet = dr("nome").ToString
            End If

            Return wRet

        Catch ex As Exception

            Return "Erro"

        End Try

    End Function

    'Buscar nome do logradouro
    Public Function BuscaLogradouro(ByVal codigo As Integer)

        ' Returns the name of a street that has not been excluded. A missing or excluded code
        ' gives an empty text, so no error text reaches the address box.
        Try

            Dim wRet As String = ""

            Dim dsLogra As New DataSet
            Dim sqlLogra As New SqlDataAdapter("Select nome from tb_logradouro where codigo = @codigo and dt_exclusao is null", conn)
            sqlLogra.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sqlLogra.Fill(dsLogra)

            Dim dr As DataRow = dsLogra.Tables(0).Rows(0)
            If IsDBNull(dr("nome")) = False Then
                wRet = dr("nome").ToString
            End If

            Return wRet

        Catch ex As Exception

            Return ""

        End Try

    End Function

    'Buscar débitos
    Function ConsultaDebito(sistema As Integer, seqsistema As Double, datalimite As Date)
        ' Counts unpaid instalments (parcela > 0) of one registration that fall due on or before
        ' datalimite, with no filter on cddivida. It returns the count, or "Erro" on failure.
        Try
            Dim sistema1 As Integer = sistema
            ' System code 3 also matches rows stored under code 8. For any other code both
            ' parameters are equal, and the OR reduces to a single system.
            If sistema = 3 Then
                sistema1 = 8
            End If
            Dim ctdDebito As Integer = 0
            Dim dsConsulta As New DataSet
            Dim sqlConsulta As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            sqlConsulta.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlConsulta.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            sqlConsulta.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlConsulta.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            sqlConsulta.Fill(dsConsulta)

            Dim dr As DataRow = dsConsulta.Tables(0).Rows(0)
            ' COUNT(*) always returns one row, so Rows(0) exists here. The value goes through its
            ' string form back into an Integer.
            ctdDebito = dr(0).ToString

            Return ctdDebito

        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    'Buscar débitos vinculados e verificar se não existe débito vinculado
    Function ConsultaDebitoVinculado(sistema As Integer, seqsistema As Double, datalimite As Date)

        ' Looks at active links (no data_exclusao) in tb_vinculo_cadastros where the given
        ' registration is either side of the link, and counts overdue debt on the registration at
        ' the other end. It returns that count, 0 when there are no links, or "Erro" on failure.
        Try
            Dim cont As Integer = 0

            'Criar datatable de debitos vinculados
            Dim dsConsultaVin As New DataSet
            Dim sqlConsultaVin As New SqlDataAdapter("Select * from tb_vinculo_cadastros where ((sistema_origem=@sistema and cadastro_origem=@cadastro) or (sistema_vinculado=@sistema and cadastro_vinculado=@cadastro)) and data_exclusao is null", conn)
            sqlConsultaVin.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlConsultaVin.SelectCommand.Parameters.Add("@cadastro", SqlDbType.BigInt).Value = seqsistema
            sqlConsultaVin.Fill(dsConsultaVin)

            Dim wCadastro As Double = 0
            Dim wSistemaOrig As Integer = sistema
            Dim dsConsulta As New DataSet

            For Each dr As DataRow In dsConsultaVin.Tables(0).Rows
                ' Once a link produces a non-zero count, cont is no longer 0, so the remaining
                ' links are skipped and that count is returned.
                If cont = 0 Then
                    If dr("sistema_origem").ToString = wSistemaOrig AndAlso CDbl(dr("cadastro_origem")) = seqsistema Then
                        sistema = dr("sistema_vinculado").ToString
                        wCadastro = dr("cadastro_vinculado").ToString
                    Else
                        sistema = dr("sistema_origem").ToString
                        wCadastro = dr("cadastro_origem").ToString
                    End If

                    Dim sistema1 As Integer = sistema
                    Dim sistema2 As Integer = sistema
                    ' Codes 3 and 4 are widened to a group: a linked code 3 searches 3, 8 and 4,
                    ' and a linked code 4 searches 4, 8 and 3. Any other code searches only
                    ' itself.
                    If sistema = 3 Or sistema = 4 Then
                        sistema1 = 8
                        If sistema = 3 Then
                            sistema2 = 4
                        Else
                            sistema2 = 3
                        End If
                    End If

                    Dim wsql As String = ""
                    ' Unlike ConsultaDebito, this counts only cddivida = 0 rows. It also uses a
                    ' strict "vencimento <" comparison, so instalments due exactly on datalimite
                    ' are not counted here.
                    wsql = "Select count(*) from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1 or sistema=@sistema2) and seqsistema=@seqsistema and cddivida=0 and pagamento is null and vencimento < @vencimento and parcela > 0"
                    Dim sqlConsulta As New SqlDataAdapter(wsql, conn)
                    sqlConsulta.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
                    sqlConsulta.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
                    sqlConsulta.SelectCommand.Parameters.Add("@sistema2", SqlDbType.Int).Value = sistema2
                    sqlConsulta.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = wCadastro
                    sqlConsulta.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
                    dsConsulta.Clear()
                    sqlConsulta.Fill(dsConsulta)

                    Dim dr1 As DataRow = dsConsulta.Tables(0).Rows(0)
                    cont = dr1(0).ToString

                End If

            Next

            Return cont

        Catch ex As Exception
            Return "Erro"

        End Try

    End Function

    'Buscar débitos parcelamento generico
    Function ConsultaDebitoParcelamento(sistema As Integer, seqsistema As Double, datalimite As Date)
        ' Counts unpaid instalments with cddivida > 0 due on or before datalimite, for exactly the
        ' given system. There is no code 3/8 widening here. Returns the count or "Erro".
        Try
            Dim ctdDebito As Integer = 0
            Dim dsConsultaP As New DataSet
            Dim sqlConsultaP As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            sqlConsultaP.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlConsultaP.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlConsultaP.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            sqlConsultaP.Fill(dsConsultaP)

            Dim dr As DataRow = dsConsultaP.Tables(0).Rows(0)
            ctdDebito = dr(0).ToString

            Return ctdDebito

        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    'Gravar débitos futuros parcelamento generico
    Sub GravaDebitoParcelamentoFut(id_certidao As Double, sistema As Integer, seqsistema As Double, datalimite As Date)
        ' Copies the not-yet-due instalments with cddivida > 0 (due after datalimite) into
        ' tb_certidao_positiva under id_certidao. The 3/4/8 system group is widened as in
        ' ConsultaDebitoVinculado, and the values are stored as-is, without correction, fine or
        ' interest.
        Try

            Dim sistema1 As Integer = sistema
            Dim sistema2 As Integer = sistema
            If sistema = 3 Or sistema = 4 Then
                sistema1 = 8
                If sistema = 3 Then
                    sistema2 = 4
                Else
                    sistema2 = 3
                End If
            End If

            'Buscar dados na tb_cadastro_financeiro
            Dim dsConsultaP As New DataSet

            Dim sqlConsultaP As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1 or sistema=@sistema2) and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento > @vencimento and parcela > 0", conn)

            sqlConsultaP.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlConsultaP.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            sqlConsultaP.SelectCommand.Parameters.Add("@sistema2", SqlDbType.Int).Value = sistema2
            sqlConsultaP.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlConsultaP.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            sqlConsultaP.Fill(dsConsultaP)

            'Escrever dados no banco na tb_certidao_positiva
            For Each dr As DataRow In dsConsultaP.Tables(0).Rows
                ' Each row is inserted by its own command, with no transaction. If a later insert
                ' fails, the rows already written stay in tb_certidao_positiva. The string values
                ' are converted to the declared SqlDbTypes when the command runs.
                Dim cmd As New SqlCommand("", conn)
                cmd.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento)"
                cmd.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = dr("sistema").ToString
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = dr("seqsistema").ToString
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = dr("ano").ToString
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = dr("mes").ToString
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = dr("parcela").ToString
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = dr("cddivida").ToString
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = dr("cdsubdivida").ToString
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = dr("vencimento").ToString
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = dr("valor").ToString

                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            Next


        Catch ex As Exception
            ' Errors are passed on to the caller rather than turned into "Erro", so the screen
            ' code must catch them.
            Throw ex
        End Try
    End Sub

    'Gravar débitos vencidos com valores atualizados
    Sub GravaDebitoParcelamentoFut1(id_certidao As Double, sistema As Integer, seqsistema As Double, datalimite As Date, validade As Date)
        ' Writes every unpaid instalment of the registration due on or before datalimite into
        ' tb_certidao_positiva. Each row carries its original value, correction, fine, interest
        ' and updated total, all computed up to the certificate's validade date. Errors are
        ' rethrown to the caller.
        Try

            Dim sistema1 As Integer = sistema
            If sistema = 3 Then
                sistema1 = 8
            End If

            Dim correcao As Decimal = 0
            Dim valor_atualizado As Decimal = 0
            Dim multa As Decimal = 0
            Dim juros As Decimal = 0
            Dim qtd_dias_multa As Integer = 0
            Dim valor_multa As Decimal = 0
            Dim tipo_val As String = ""

            'Buscar dados na tb_cadastro_financeiro
            Dim dsConsultaP As New DataSet

            Dim sqlConsultaP As New SqlDataAdapter("Select sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,data_inscricao_divida from tb_cadastro_financeiro where (sistema = @sistema or sistema=@sistema1) and seqsistema=@seqsistema and pagamento is null and vencimento <= @vencimento and parcela > 0", conn)
            sqlConsultaP.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlConsultaP.SelectCommand.Parameters.Add("@sistema1", SqlDbType.Int).Value = sistema1
            sqlConsultaP.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlConsultaP.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            sqlConsultaP.Fill(dsConsultaP)

            Dim val_original As Decimal = 0
            For Each dr As DataRow In dsConsultaP.Tables(0).Rows
                ' tipo_val is "S" when the instalment has a debt-registration date and ""
                ' otherwise. It is passed to the fine and interest calculations.
                If IsDBNull(dr("data_inscricao_divida")) = True Then
                    tipo_val = ""
                Else
                    tipo_val = "S"
                End If
                val_original = dr("valor")
                ' The correction is computed from the due date to validade on the original value,
                ' and the updated value starts as original plus correction.
                correcao = objGeral.CalculaCorrecao(dr("vencimento"), validade, val_original)
                valor_atualizado = val_original + correcao
                ' The day count runs from the due date to validade and drives both the fine and
                ' the interest calls below.
                qtd_dias_multa = DateDiff(DateInterval.Day, dr("vencimento"), validade)

                ' A due date on a Saturday or Sunday with at most two days elapsed gets a day
                ' count of 0. Example: due on a Saturday with validade on the following Monday
                ' gives 2 days, which becomes 0.
                If qtd_dias_multa <= 2 Then
                    Select Case Weekday(dr("vencimento"), vbSunday)
                        Case vbSaturday, vbSunday 'Se dt.vencimento é final de semana
                            qtd_dias_multa = 0                        'Nao calcula multa
                    End Select
                End If

                ' The fine is computed on the corrected value and then added to the running total.
                multa = objGeral.CalculaMulta(dr("vencimento"), validade, valor_atualizado, qtd_dias_multa, tipo_val, 0, val_original)
                valor_atualizado = valor_atualizado + multa

                ' When the first character of WkAcumulaMulta is "1", interest is computed on
                ' original plus correction, without the fine; otherwise the fine is included.
                ' Example: original 100, correction 5 and fine 2 give an interest base of 105 in
                ' the first case and 107 in the second.
                If Mid(WkAcumulaMulta, 1, 1) = "1" Then
                    juros = objGeral.CalculaJuros(dr("vencimento"), validade, valor_atualizado - multa, qtd_dias_multa, tipo_val, 0)
                Else
                    juros = objGeral.CalculaJuros(dr("vencimento"), validade, valor_atualizado, qtd_dias_multa, tipo_val, 0)

                End If
                ' Final stored total is original + correction + fine + interest. The original
                ' value is written separately as valor.
                valor_atualizado = valor_atualizado + juros


                'Escrever dados no banco na tb_certidao_positiva
                Dim cmd As New SqlCommand("", conn)
                cmd.CommandText = "insert into tb_certidao_positiva(id_certidao,sistema,seqsistema,ano,mes,parcela,cddivida,cdsubdivida,valor,vencimento,correcao,multa,juros,valor_atualizado) values(@id_certidao,@sistema,@seqsistema,@ano,@mes,@parcela,@cddivida,@cdsubdivida,@valor,@vencimento,@correcao,@multa,@juros,@valor_atualizado)"
                cmd.Parameters.Add("@id_certidao", SqlDbType.BigInt).Value = id_certidao
                cmd.Parameters.Add("@sistema", SqlDbType.Int).Value = dr("sistema").ToString
                cmd.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = dr("seqsistema").ToString
                cmd.Parameters.Add("@ano", SqlDbType.Int).Value = dr("ano").ToString
                cmd.Parameters.Add("@mes", SqlDbType.Int).Value = dr("mes").ToString
                cmd.Parameters.Add("@parcela", SqlDbType.Int).Value = dr("parcela").ToString
                cmd.Parameters.Add("@cddivida", SqlDbType.Int).Value = dr("cddivida").ToString
                cmd.Parameters.Add("@cdsubdivida", SqlDbType.Int).Value = dr("cdsubdivida").ToString
                cmd.Parameters.Add("@vencimento", SqlDbType.Date).Value = dr("vencimento").ToString
                cmd.Parameters.Add("@valor", SqlDbType.Decimal).Value = dr("valor").ToString
                cmd.Parameters.Add("@correcao", SqlDbType.Decimal).Value = correcao
                cmd.Parameters.Add("@multa", SqlDbType.Decimal).Value = multa
                cmd.Parameters.Add("@juros", SqlDbType.Decimal).Value = juros
                cmd.Parameters.Add("@valor_atualizado", SqlDbType.Decimal).Value = valor_atualizado

                cmd.Connection = conn
                If conn.State = ConnectionState.Closed Then conn.Open()
                cmd.ExecuteNonQuery()
                conn.Close()
            Next


        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    'Buscar débitos futuros parcelamento generico
    Function ConsultaDebitoParcelamentoFut(sistema As Integer, seqsistema As Double, datalimite As Date)
        ' Counts not-yet-due instalments with cddivida > 0 (due strictly after datalimite) for
        ' exactly the given system. These are the rows GravaDebitoParcelamentoFut would copy for a
        ' system outside the 3/4 group. Returns the count or "Erro".
        Try
            Dim ctdDebito As Integer = 0
            Dim dsConsultaP As New DataSet
            Dim sqlConsultaP As New SqlDataAdapter("Select count(*) from tb_cadastro_financeiro where sistema = @sistema and seqsistema=@seqsistema and cddivida>0 and pagamento is null and vencimento > @vencimento and parcela > 0", conn)
            sqlConsultaP.SelectCommand.Parameters.Add("@sistema", SqlDbType.Int).Value = sistema
            sqlConsultaP.SelectCommand.Parameters.Add("@seqsistema", SqlDbType.BigInt).Value = seqsistema
            sqlConsultaP.SelectCommand.Parameters.Add("@vencimento", SqlDbType.Date).Value = datalimite
            sqlConsultaP.Fill(dsConsultaP)

            Dim dr As DataRow = dsConsultaP.Tables(0).Rows(0)
            ctdDebito = dr(0).ToString

            Return ctdDebito

        Catch ex As Exception
            Return "Erro"

        End Try
    End Function

    'Buscar nome do cidade
    Public Function BuscaCidade(ByVal codigo As Integer)

        ' Returns a city name by id, or "" when the name is null or the id is not found.
        Try
            Dim wRet As String = ""

            Dim dsSit As New DataSet
            Dim sqlSit As New SqlDataAdapter("Select cidnome from tb_cidades where cidadeid = @codigo", conn)
            sqlSit.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sqlSit.Fill(dsSit)

            Dim dr As DataRow = dsSit.Tables(0).Rows(0)
            If IsDBNull(dr("cidnome")) = False Then
                wRet = dr("cidnome").ToString
            End If

            Return wRet

        Catch ex As Exception
            Return ""

        End Try

    End Function

    'Buscar sigla do estado
    Public Function BuscaEstado(ByVal codigo As Integer)

        ' Returns a state abbreviation by id, or "" when it is null or the id is not found. The
        ' uf boxes receive this abbreviation, not the stored code.
        Try
            Dim wRet As String = ""

            Dim dsSit As New DataSet
            Dim sqlSit As New SqlDataAdapter("Select estadosigla from tb_estados where estadoid = @codigo", conn)
            sqlSit.SelectCommand.Parameters.Add("@codigo", SqlDbType.Int).Value = codigo
            sqlSit.Fill(dsSit)

            Dim dr As DataRow = dsSit.Tables(0).Rows(0)
            If IsDBNull(dr("estadosigla")) = False Then
                wRet = dr("estadosigla").ToString
            End If

            Return wRet

        Catch ex As Exception
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Same active-taxpayer list as AlimentaContribuinte, bound to the consultation combo. Each
    ''' combo gets its own DataSet and view, so choosing in one does not move the selection in the
    ''' other.
    ''' </summary>
    Sub AlimentaContribuinteCons()

        Try

            Dim sqlCmb As New SqlDataAdapter("select codigo,nome from tb_contribuinte where dt_exclusao is null order by nome", conn)
            Dim dsCmb As New DataSet
            sqlCmb.Fill(dsCmb)
            FrmCertidaoNegativaVarios.CmbContribuinteCons.DataSource = dsCmb.Tables(0).DefaultView
            FrmCertidaoNegativaVarios.CmbContribuinteCons.DisplayMember = "nome"
            FrmCertidaoNegativaVarios.CmbContribuinteCons.ValueMember = "codigo"

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Deletes one row of tb_certidao_negativa by id. There is no Try here, so a database error
    ''' goes straight to the caller.
    ''' </summary>
    Sub DeletaRegistro(id As Integer)
        Dim cmdgetdata As New SqlCommand("", conn)
        cmdgetdata.Connection = conn
        If conn.State = ConnectionState.Closed Then conn.Open()
        cmdgetdata.CommandText = "delete from tb_certidao_negativa WHERE id = " & id

        cmdgetdata.ExecuteNonQuery()
        conn.Close()
    End Sub

    'Carregar Guia escolhida na tela
    Sub Carregar(numero_guia As Integer)
        ' Reloads a saved batch from tb_certidao_intervalo_cad into the header fields after a full
        ' Limpar. The owner and property fields are left blank.
        Limpar()

        Dim dsCert As New DataSet
        Dim sqlCert As New SqlDataAdapter("Select * from tb_certidao_intervalo_cad where id = @numero_guia", conn)
        sqlCert.SelectCommand.Parameters.Add("@numero_guia", SqlDbType.BigInt).Value = numero_guia
        sqlCert.Fill(dsCert)

        ' There is no Try: an id with no row leaves the table empty, and Rows(0) throws to the
        ' caller.
        Dim dr As DataRow = dsCert.Tables(0).Rows(0)

        FrmCertidaoNegativaVarios.TxtId.Text = dr("id").ToString
        FrmCertidaoNegativaVarios.TxtExercicio.Text = dr("exercicio").ToString
        FrmCertidaoNegativaVarios.TxtNr_Certidao.Text = dr("certidao_ini").ToString
        FrmCertidaoNegativaVarios.TxtNr_CertidaoFinal.Text = dr("certidao_fin").ToString
        FrmCertidaoNegativaVarios.TxtCod_Contrib_Requerente.Text = dr("contribuinte_req").ToString
        ' The requerente is shown both as a code in the text box and as a selection in the combo,
        ' so either control reflects the loaded batch.
        FrmCertidaoNegativaVarios.CmbContribuinte.SelectedValue = CInt(Val(dr("contribuinte_req").ToString))
        FrmCertidaoNegativaVarios.TxtFinalidade.Text = dr("finalidade").ToString
        FrmCertidaoNegativaVarios.TxtNumero_Protocolo.Text = dr("protocolo").ToString
        FrmCertidaoNegativaVarios.TxtDataEmissao.Value = dr("data_emissao").ToString
        FrmCertidaoNegativaVarios.TxtValidade.Value = dr("validade").ToString
        FrmCertidaoNegativaVarios.CmbSistema.SelectedValue = CInt(Val(dr("sistema").ToString))
        FrmCertidaoNegativaVarios.TxtCadastro.Text = dr("cadastro_ini").ToString

        FrmCertidaoNegativaVarios.TxtCadastroFinal.Text = dr("cadastro_fin").ToString

    End Sub

    'Alimentar Grid da Tela de consulta
    Sub AlimentaGrid(ByVal grid As DataGridView, datainicial As String, datafinal As String, contribuinte As String)

        ' Lists batches issued between two dates, optionally for one requerente, and shapes the
        ' grid columns. The inner join with tb_contribuinte means batches whose requerente has no
        ' taxpayer row are not listed. Errors outside the query itself are swallowed.
        Try

            Dim dsGrid As New DataSet

            Dim sSQL As String
            Dim dtfinal As String
            dtfinal = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 3) & Mid(datafinal, 1, 2)

            If contribuinte = "" Then

                sSQL = "SELECT tb1.id,tb1.exercicio,tb1.certidao_ini,tb1.certidao_fin,tb1.data_emissao,tb1.contribuinte_req,tb2.nome,tb1.sistema,tb1.cadastro_ini,tb1.cadastro_fin " & _
                        "FROM tb_certidao_intervalo_cad as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_req = tb2.codigo  " & _
                        "where tb1.data_emissao BETWEEN @datainicial and @datafinal " & _
                        "order by tb1.data_emissao"
            Else
                sSQL = "SELECT tb1.id,tb1.exercicio,tb1.certidao_ini,tb1.certidao_fin,tb1.data_emissao,tb1.contribuinte_req,tb2.nome,tb1.sistema,tb1.cadastro_ini,tb1.cadastro_fin " & _
                        "FROM tb_certidao_intervalo_cad as tb1 inner join tb_contribuinte as tb2 on tb1.contribuinte_req = tb2.codigo  " & _
                        "where tb1.data_emissao BETWEEN @datainicial and @datafinal " & _
                        "and tb1.contribuinte_req = @contribuinte " & _
                        "order by tb1.data_emissao"
            End If

            Dim sqlGrid As SqlCommand = New SqlCommand(sSQL, conn)
            ' Dates typed as dd/mm/yyyy are rearranged as yyyy/mm/dd, keeping the slashes:
            ' Mid(…,7,4) is the year, Mid(…,3,4) is "/mm/" and Mid(…,1,2) is the day. SQL Server
            ' then compares them with data_emissao, and the inclusive BETWEEN keeps both end days.
            sqlGrid.Parameters.Add("@datainicial", SqlDbType.VarChar).Value = Mid(datainicial, 7, 4) & Mid(datainicial, 3, 4) & Mid(datainicial, 1, 2)
            sqlGrid.Parameters.Add("@datafinal", SqlDbType.VarChar).Value = Mid(datafinal, 7, 4) & Mid(datafinal, 3, 4) & Mid(datafinal, 1, 2)
            If contribuinte <> "" Then
                ' The @contribuinte parameter is added only when a requerente was given, which
                ' matches the query variant that references it.
                sqlGrid.Parameters.Add("@contribuinte", SqlDbType.VarChar).Value = contribuinte
            End If
            ' A query failure shows its message and leaves dsGrid with no table. The Tables(0)
            ' access below then throws into the outer Catch, which swallows it, so the grid keeps
            ' its previous contents.
            Try
                If conn.State = ConnectionState.Closed Then conn.Open()
                Dim da As New SqlDataAdapter(sqlGrid)
                dsGrid.EnforceConstraints = False
                da.Fill(dsGrid)
            Catch ex As OleDb.OleDbException
                Throw New Exception("Erro BD : " & ex.Message)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                conn.Close()
                sqlGrid.Dispose()
            End Try

            'Colocando o asource preenchido como datasource da grid
            grid.DataSource = dsGrid
            'Amarrando os datamembers com a grid.
            grid.DataMember = dsGrid.Tables(0).ToString()

            ' Columns are addressed by position, so their order must follow the SELECT list: id,
            ' exercicio, first and last certificate, emission date, requerente code, name, system,
            ' first and last cadastro.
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
            grid.Columns(0).HeaderText = "id"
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

    End Sub


End Class
