' Pulls company-viability protocols from a SOAP service through ViabilidadeClient, shows them in a
' three-level master-detail grid (company, then addresses, then CNAE codes), and imports the
' selected companies into the local taxpayer and fiscal-registry tables. A search returns either
' every protocol listed for a date window or a single protocol by number. Each service call builds
' its own client and AuthenticationHeader from the four credential fields and runs the request
' through SemContexto. btnConsultar_Click drives AlimentarGrid, which binds the result list to
' GridProtocolos. btnImportar_Click reads the selected rows back as
' ConsultarDadosProtocoloViabilidadeOut objects and passes each one to GravarCadastroFiscal. Long
' synchronous steps report progress through a DevExpress wait form, and Application.DoEvents lets
' it repaint.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports Arrecadacao.JucespViabilidade

Public Class FrmViaRapida_ConsultaEmpresas_RedeSim
    ''' <summary>
    ''' Data-access helpers are created once per form instance and shared by the import path;
    ''' objViaRapida also serves the configuration lookups in the field initializers below.
    ''' </summary>
    Protected objViaRapida As New dbViaRapida
    Protected objLogradouro As New dbLogradouro
    Protected objContribuinte As New dbContribuinte
    Protected objFiscal As New dbCadastro_Fiscal
    Protected objUtils As New Utils

    ''' <summary>
    ''' These initializers run when the form is constructed, so BuscarConfig is read once per form
    ''' instance. The first pair fills the SOAP AuthenticationHeader of every request, and the
    ''' second pair fills the client's transport-level ClientCredentials.
    ''' </summary>
    Protected usuario_auth As String = objViaRapida.BuscarConfig("usuarioMunicipio")
    Protected password_auth As String = objViaRapida.BuscarConfig("passwordMunicipio")
    Protected usuario_proxy As String = objViaRapida.BuscarConfig("usuarioWebService")
    Protected password_proxy As String = objViaRapida.BuscarConfig("passwordWebService")

    ''' <summary>
    ''' Asks the service for the protocol numbers in a window that ends at data_referencia and
    ''' starts one day earlier, keeping the time of day. Full data for each number is then fetched
    ''' with a separate ConsultarProtocolos call, so N protocols cost N+1 requests. For example, a
    ''' reference of day D at 14:00 queries from D-1 at 14:00 to D at 14:00. If the response has no
    ''' Protocolos, the result is an empty list.
    ''' </summary>
    Private Function ConsultarProtocolosAbertos(ByVal data_referencia As DateTime)
        ' The client is built from the endpoint configuration of that name in the application
        ' config, and a new client is created for every call.
        Dim proxy As New ViabilidadeClient("Jucesp_BasicHttpBinding")
        Dim auth As New AuthenticationHeader
        Dim ConsultaProtocolosViabilidadeEn As New ListarProtcolosViabilidadeIn

        auth.Username = usuario_auth
        auth.Password = password_auth
        ConsultaProtocolosViabilidadeEn.AuthenticationHeader = auth

        'DataFinal pega o dia anterior, pois a data_referencia pega o dia atual e caso seja inserido 
        'fora do horário de funcionamento (das 8 às 18h) não realizará a consulta. 
        ConsultaProtocolosViabilidadeEn.DataInicial = data_referencia.AddDays(-1)
        ConsultaProtocolosViabilidadeEn.DataFinal = data_referencia

        proxy.ClientCredentials.UserName.UserName = usuario_proxy
        proxy.ClientCredentials.UserName.Password = password_proxy
        Dim protocolosCol_viabiliade As New List(Of ConsultarDadosProtocoloViabilidadeOut)
        Dim response = SemContexto(Function() proxy.ListarProtcolosViabilidade(ConsultaProtocolosViabilidadeEn))

        If Not IsNothing(response.Protocolos) Then
            For Each protocolo As String In response.Protocolos
                ' Any failure in a per-protocol call ends the whole listing; the exception reaches
                ' AlimentarGrid's Catch, which returns its message for display.
                Dim ProtocoloPesq_viabilidade = ConsultarProtocolos(protocolo)
                protocolosCol_viabiliade.Add(ProtocoloPesq_viabilidade)
            Next
        End If
        Return protocolosCol_viabiliade
    End Function

    ''' <summary>
    ''' Returns the full record for one protocol. The grid and the import read these members from
    ''' it: CNPJ, RazaoSocial, Estabelecimento, Socios, Solicitante, Enquadramento and
    ''' NaturezaJuridica.
    ''' </summary>
    Function ConsultarProtocolos(ByVal protocolo As String)
        Dim proxy As New ViabilidadeClient("Jucesp_BasicHttpBinding")
        Dim auth As New AuthenticationHeader
        Dim ConsultarProtocolosViabilidadeEn As New ConsultarDadosProtocoloViabilidadeIn

        auth.Username = usuario_auth
        auth.Password = password_auth
        ConsultarProtocolosViabilidadeEn.AuthenticationHeader = auth
        ConsultarProtocolosViabilidadeEn.Protocolo = protocolo

        proxy.ClientCredentials.UserName.UserName = usuario_proxy
        proxy.ClientCredentials.UserName.Password = password_proxy

        Return SemContexto(Function() proxy.ConsultarDadosProtocoloViabilidade(ConsultarProtocolosViabilidadeEn))
    End Function

    ''' <summary>
    ''' Status lookup for one protocol, set up with the same two credential layers as
    ''' ConsultarProtocolos; it returns the service's result as is.
    ''' </summary>
    Function ConsultarStatus(ByVal protocolo As String)
        Dim proxy As New ViabilidadeClient("Jucesp_BasicHttpBinding")
        Dim auth As New AuthenticationHeader
        Dim ConsultarStatusViabilidadeEn As New ConsultarStatusViabilidadeIn

        auth.Username = usuario_auth
        auth.Password = password_auth
        ConsultarStatusViabilidadeEn.AuthenticationHeader = auth
        ConsultarStatusViabilidadeEn.Protocolo = protocolo

        proxy.ClientCredentials.UserName.UserName = usuario_proxy
        proxy.ClientCredentials.UserName.Password = password_proxy
        Return SemContexto(Function() proxy.ConsultarStatusViabilidade(ConsultarStatusViabilidadeEn))
    End Function

    ''' <summary>
    ''' Shows either the date picker or the protocol-number box, never both. AlimentarGrid uses the
    ''' same rbData test to decide which input to read.
    ''' </summary>
    Private Sub AtivarCampos()
        If rbData.Checked = True Then
            txtDataReferencia.Visible = True
            lbDataReferencia.Visible = True

            txtNumeroProtocolo.Visible = False
            lbNumeroProtocolo.Visible = False
        Else
            txtDataReferencia.Visible = False
            lbDataReferencia.Visible = False

            txtNumeroProtocolo.Visible = True
            lbNumeroProtocolo.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Returns a message string, where an empty string means rows were bound. Any exception is
    ''' turned into its message, so btnConsultar_Click can show it in a box. In protocol mode, a
    ''' record whose CNPJ is Nothing counts as not found and yields the "no records" message.
    ''' </summary>
    Private Function AlimentarGrid()
        Try
            Dim retorno As String = ""
            Dim protocolosColViabilidade As New List(Of ConsultarDadosProtocoloViabilidadeOut)

            If rbData.Checked = True Then
                protocolosColViabilidade = ConsultarProtocolosAbertos(txtDataReferencia.Value)
            Else
                ' An empty protocol number returns a prompt message before any service call is
                ' made.
                If txtNumeroProtocolo.Text <> "" Then
                    Dim protocoloPesq As ConsultarDadosProtocoloViabilidadeOut = ConsultarProtocolos(txtNumeroProtocolo.Text)
                    If Not IsNothing(protocoloPesq.CNPJ) Then
                        protocolosColViabilidade.Add(protocoloPesq)
                    End If
                Else
                    Application.DoEvents()
                    retorno = "Digite um valor para o número de protocolo!"
                    SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
                    SplashScreenManager.[Default].SetWaitFormDescription("Buscando empresas. Aguarde...")
                    Application.DoEvents()
                    Return retorno
                End If
            End If

            ' The grid rows stay ConsultarDadosProtocoloViabilidadeOut objects; btnImportar_Click
            ' and the master-detail handlers get them back through GetRow. When the result is
            ' empty, the previously bound DataSource is left in place.
            If protocolosColViabilidade.Count > 0 Then
                GridProtocolos.DataSource = protocolosColViabilidade
                ' Clears any column filter left from an earlier search so it cannot hide the new
                ' rows.
                gvProcotolo.ClearColumnsFilter()
                gvProcotolo.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
                gvProcotolo.OptionsFind.ClearFindOnClose = True
            Else
                Application.DoEvents()
                retorno = "Nenhum registro encontrado!"
            End If

            Return retorno
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Sub FrmViaRapida_ConsultaEmpresas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Shows the wait form over the parent form and runs AlimentarGrid synchronously on the UI
    ''' thread. The DoEvents call before it lets the wait form paint before the blocking service
    ''' calls start, and the message box opens only after the wait form closes.
    ''' </summary>
    Private Sub btnConsultar_Click(sender As Object, e As EventArgs) Handles btnConsultar.Click
        Dim msg As String = ""
        SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
        SplashScreenManager.[Default].SetWaitFormDescription("Buscando empresas. Aguarde...")
        Application.DoEvents()
        msg = AlimentarGrid()
        Application.DoEvents()
        SplashScreenManager.CloseForm()

        If msg <> "" Then
            MsgBox(msg)
        End If
    End Sub

    ''' <summary>
    ''' For each selected row, the import checks that the address belongs to the municipality, finds
    ''' or creates the taxpayer (contribuinte), and looks up an existing fiscal registration. It
    ''' then either updates that registration after the user confirms or inserts a new one. Errors
    ''' and out-of-municipality rows are written with InserirLog, and the Sleep pauses keep each
    ''' status message on screen long enough to read.
    ''' </summary>
    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        Dim cadastro_fiscal As Integer = 0
        Dim contribuinte As Integer = 0

        Dim listaSelecionada As New ArrayList
        ' GetSelectedRows returns view row handles, not list indices. These can differ once the
        ' grid is sorted or filtered, so each handle is resolved with GetRow.
        Dim registrosSelecionados() As Integer = gvProcotolo.GetSelectedRows()

        'Verifica se existe registro selecionado
        If registrosSelecionados.Length > 0 Then
            SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
            Application.DoEvents()

            For a As Integer = 0 To registrosSelecionados.Length - 1
                SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
                SplashScreenManager.Default.SetWaitFormDescription("...")
                Application.DoEvents()
                Dim i As Integer = registrosSelecionados(a)

                ' DevExpress gives group rows negative handles, so only data rows are imported.
                If i >= 0 Then
                    Dim var As ConsultarDadosProtocoloViabilidadeOut = gvProcotolo.GetRow(i)

                    Dim logradouroViabilidade As New EnderecoViabilidade
                    Dim cadastro As Integer = 0
                    Dim cnpj As String = ""
                    Dim cpf As String = ""
                    Dim endereco As String = ""

                    'Verifica se CNPJ ou CPF
                    If var.CNPJ.Length > 11 Then
                        'CNPJ
                        cnpj = ""
                        cpf = var.CNPJ
                    Else
                        'CPF
                        cnpj = var.CNPJ
                        cpf = ""
                    End If

                    ' Only the last address survives the loop. With several addresses the earlier
                    ' ones are ignored; with none, logradouroViabilidade stays the empty
                    ' EnderecoViabilidade created above.
                    For Each enderecoViabilidade In var.Estabelecimento.EnderecosViabilidade
                        logradouroViabilidade = enderecoViabilidade
                    Next

                    ' Likewise only the last complement's Descricao is kept; endereco stays empty
                    ' when there are none.
                    For Each complemento In logradouroViabilidade.Complementos
                        endereco = complemento.Descricao
                    Next

                    'Verifica se é do município
                    If objUtils.RemoveAcentos(logradouroViabilidade.Municipio.Descricao).ToUpper = objUtils.RemoveAcentos(objViaRapida.BuscarCidadeEmpresa.ToString).ToUpper Then
                        ' Reached only when the address municipality equals BuscarCidadeEmpresa
                        ' after RemoveAcentos and ToUpper on both sides, so "sorocaba" matches
                        ' "SOROCABA". The city and UF codes resolved here are reused for the
                        ' taxpayer, the fiscal record and its partners.
                        Dim cidade_usuario As Integer = objViaRapida.BuscarCidade
                        Dim UF_usuario As Integer = objViaRapida.BuscarUF(logradouroViabilidade.UF)

                        SplashScreenManager.Default.SetWaitFormDescription("Buscando contribuinte")
                        ' contribuinte is an Integer, so comparing it with Nothing tests for 0,
                        ' which is how "not found" is read.
                        contribuinte = objViaRapida.BuscarContribuinte(var.CNPJ)
                        Application.DoEvents()

                        If contribuinte = Nothing Then
                            ' A new code comes from codigoautomatico, and InserirContribuinte's
                            ' return value then replaces it. The street is stored as type plus
                            ' name, so "RUA" and "DAS FLORES" give "RUA DAS FLORES", with person
                            ' type "J".
                            contribuinte = objContribuinte.codigoautomatico()
                            SplashScreenManager.Default.SetWaitFormDescription("Inserindo contribuinte no banco de dados")
                            contribuinte = objViaRapida.InserirContribuinte(contribuinte, var.RazaoSocial, cnpj, cpf, logradouroViabilidade.TipoLogradouro.Descricao.ToUpper + " " + logradouroViabilidade.Logradouro.ToUpper, logradouroViabilidade.Numero, logradouroViabilidade.Bairro, endereco, cidade_usuario, UF_usuario, logradouroViabilidade.CEP, var.Solicitante.Telefone, "", "BRASILEIRO(A)", "J", var.Solicitante.Email, Date.Now, CadSis.WkCodUsuario)
                            Application.DoEvents()
                        End If

                        SplashScreenManager.Default.SetWaitFormDescription("Buscando CNPJ/CPF no cadastro fiscal")
                        ' A positive value is the code of an existing fiscal registration for this
                        ' CNPJ/CPF and sends the row down the update path.
                        cadastro_fiscal = objViaRapida.BuscarCadastroFiscal(var.CNPJ)
                        Application.DoEvents()

                        If cadastro_fiscal > 0 Then
                            'Confirma atualização de cadastro fiscal
                            SplashScreenManager.CloseForm()
                            ' The wait form was closed just before so this modal dialog is not
                            ' hidden behind it. Both answers reopen the wait form, because the
                            ' rest of the loop and the end of the import keep writing to
                            ' SplashScreenManager.Default.
                            If MsgBox("Ja existe um cadastro fiscal para o CNPJ " + var.CNPJ + ". Deseja atualizar?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
                                Application.DoEvents()

                                SplashScreenManager.Default.SetWaitFormDescription("Atualizando cadastro fiscal no banco de dados")
                                Application.DoEvents()

                                ' Status "A" with the existing code makes GravarCadastroFiscal
                                ' update that record. A return of 0 is treated as failure and
                                ' logged.
                                cadastro = GravarCadastroFiscal(contribuinte, var, logradouroViabilidade, cidade_usuario, UF_usuario, "A", cadastro_fiscal)

                                If cadastro = Nothing Then
                                    objViaRapida.InserirLog(Date.Now, cadastro_fiscal, contribuinte, var.CNPJ, "ERRO", "Erro ao tentar atualizar cadastro fiscal")
                                    SplashScreenManager.Default.SetWaitFormCaption("Ops!")
                                    SplashScreenManager.Default.SetWaitFormDescription("Erro ao tentar atualizar o cadastro fiscal")
                                    Threading.Thread.Sleep(1500)
                                Else
                                    SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
                                    SplashScreenManager.Default.SetWaitFormDescription("Registro atualizado com sucesso")
                                    Threading.Thread.Sleep(500)
                                End If
                            Else
                                SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
                            End If
                        Else
                            SplashScreenManager.Default.SetWaitFormDescription("Inserindo cadastro fiscal no banco de dados")
                            Threading.Thread.Sleep(500)
                            Application.DoEvents()
                            ' Status "N" with no code makes GravarCadastroFiscal allocate a new
                            ' fiscal code itself.
                            cadastro = GravarCadastroFiscal(contribuinte, var, logradouroViabilidade, cidade_usuario, UF_usuario, "N")
                            Application.DoEvents()
                            If cadastro = Nothing Then
                                ' cadastro_fiscal is not positive on this path, so the log entry
                                ' carries no usable fiscal code.
                                objViaRapida.InserirLog(Date.Now, cadastro_fiscal, contribuinte, var.CNPJ, "ERRO", "Erro ao tentar cadastrar a empresa no cadastro fiscal")

                                SplashScreenManager.Default.SetWaitFormCaption("Ops!")
                                SplashScreenManager.Default.SetWaitFormDescription("Erro ao tentar cadastrar a empresa no cadastro fiscal")
                                Threading.Thread.Sleep(1500)
                            Else
                                SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
                                SplashScreenManager.Default.SetWaitFormDescription("Registro importado com sucesso")
                                Threading.Thread.Sleep(1000)
                            End If
                            Application.DoEvents()
                        End If
                    Else
                        ' cadastro_fiscal and contribuinte are declared outside the loop, so here
                        ' they hold whatever the previous selected row left behind, or 0 for the
                        ' first row.
                        objViaRapida.InserirLog(Date.Now, cadastro_fiscal, contribuinte, var.CNPJ, "ERRO", "Empresa não é do município")
                        SplashScreenManager.Default.SetWaitFormCaption("Atenção!")
                        SplashScreenManager.Default.SetWaitFormDescription("O CNPJ" + var.CNPJ + " não é deste município")
                        Threading.Thread.Sleep(1000)
                        Application.DoEvents()
                    End If

                End If
                Application.DoEvents()
            Next

            ' Runs once after all selected rows, then closes the wait form that the loop kept
            ' open.
            SplashScreenManager.Default.SetWaitFormCaption("Fim da importação")
            SplashScreenManager.Default.SetWaitFormDescription("")
            Threading.Thread.Sleep(500)
            Application.DoEvents()
            SplashScreenManager.CloseForm()
        Else
            MsgBox("Marque ao menos um registro para importação", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Status "N" inserts a new fiscal record under a code from objFiscal.codigoautomatico; any
    ''' other status updates the record whose code is passed in cadastro. The method first resolves
    ''' the street code, creating the street if needed, and derives the subgroup, the Simples flag
    ''' and the first two CNAE codes. It then writes the record and a log entry, and adds missing
    ''' CNAEs and partners only when the write result is positive. That result is returned, and
    ''' callers treat 0 as failure.
    ''' </summary>
    Function GravarCadastroFiscal(ByVal contribuinte As Integer, ByVal Empresa As ConsultarDadosProtocoloViabilidadeOut,
                                  ByVal enderecoViabilidade As EnderecoViabilidade, ByVal cidade As Integer, ByVal UF As Integer, ByVal status As Char,
                                  Optional ByVal cadastro As Integer = 0)

        Dim cnaes As Cnae() = Empresa.Estabelecimento.Cnaes
        Dim dadosImovel As New DadosImovel
        Dim cnae_principal As Integer = 0
        Dim cnae_secundario As Integer = 0
        Dim subgrupo As String = "OUTROS"
        Dim logradouro As Integer = objViaRapida.BuscarLogradouro(enderecoViabilidade.Logradouro)
        Dim problemas As Integer = 0
        Dim complemento As String = ""
        Dim simplesNacional As Char = "N"

        Application.DoEvents()

        ' The empty loop only leaves dadosImovel pointing at the last InformacoesImovel item. When
        ' there are none, it stays the New DadosImovel from its declaration, and its
        ' AreaEstabelecimento then decides which write call below passes an area.
        For Each dadosImovel In Empresa.Estabelecimento.InformacoesImovel

        Next

        For Each comp In enderecoViabilidade.Complementos
            complemento = comp.Descricao
        Next

        'Cadastrando logradouro
        If logradouro = Nothing Then
            ' The street was not found (code 0), so it is written under a new code with the type
            ' as the first value and "TYPE NAME" as the full name, then looked up again by the raw
            ' Logradouro name to get its code.
            Dim cod_logradouro As Integer = objLogradouro.codigoautomatico()
            objLogradouro.Gravar(cod_logradouro, enderecoViabilidade.TipoLogradouro.Descricao.ToUpper, enderecoViabilidade.TipoLogradouro.Descricao.ToUpper + " " + enderecoViabilidade.Logradouro.ToUpper, "", "")
            Application.DoEvents()
            logradouro = objViaRapida.BuscarLogradouro(enderecoViabilidade.Logradouro)
            Application.DoEvents()
        End If

        'Verifica qual subgrupo
        If Empresa.Enquadramento.Codigo = 1 And Empresa.NaturezaJuridica.Codigo = 2135 Then
            ' Enquadramento 1 gives "MEI" when NaturezaJuridica is 2135 and the municipal
            ' microenterprise subgroup otherwise. Code 2 gives ME EPP, and code 3 falls through to
            ' the legal-nature tests. Any other Enquadramento keeps the default "OUTROS".
            subgrupo = "MEI"
        ElseIf Empresa.Enquadramento.Codigo = 1 Then
            'Microempresa
            subgrupo = "MICROEMPRESA MUNICIPAL"
        ElseIf Empresa.Enquadramento.Codigo = 2 Then
            'ME-EPP
            subgrupo = "MICROEMPRESARIO E EMPRESA DE PEQUENO PORTE (ME EPP)"
        ElseIf Empresa.Enquadramento.Codigo = 3 Then
            'OUTROS
            If Empresa.NaturezaJuridica.Codigo = 2135 Then
                subgrupo = "MEI"
            ElseIf Empresa.NaturezaJuridica.Codigo = 2143 Then
                subgrupo = "COOPERATIVA"
            ElseIf Strings.Left(Empresa.NaturezaJuridica.Descricao, 9).ToUpper = "SOCIEDADE" And Strings.Left(Empresa.NaturezaJuridica.Descricao, 17).ToUpper <> "SOCIEDADE SIMPLES" Or Empresa.NaturezaJuridica.Codigo = 2160 Then
                ' And binds tighter than Or in VB, so this reads as (starts with "SOCIEDADE" and
                ' not with "SOCIEDADE SIMPLES") Or code 2160. For example, a description starting
                ' "Sociedade Anonima" qualifies, while "Sociedade Simples Pura" falls to "OUTROS"
                ' unless its code is 2160.
                subgrupo = "SOCIEDADE DE PROFISSIONAIS"
            Else
                subgrupo = "OUTROS"
            End If
        End If

        ' The Simples flag depends only on the description prefix and is set independently of the
        ' subgroup branch above.
        If Strings.Left(Empresa.NaturezaJuridica.Descricao, 17).ToUpper = "SOCIEDADE SIMPLES" Then simplesNacional = "S"
        ' The first CNAE in the array is stored as the principal activity and the second as the
        ' secondary; a missing one stays 0.
        If cnaes.Length > 0 Then cnae_principal = cnaes(0).Codigo
        If cnaes.Length > 1 Then cnae_secundario = cnaes(1).Codigo

        'Se status for Novo
        If status = "N" Then
            ' A new code is allocated here, so whatever value was passed in cadastro is replaced
            ' for new records.
            cadastro = objFiscal.codigoautomatico()
            Application.DoEvents()

            'Verifica área do estabelecimento (quando houver)
            If dadosImovel.AreaEstabelecimento.HasValue = True Then
                ' The two insert calls differ only in the area argument: the nullable area when
                ' present, 0D otherwise. The update calls below take no subgrupo argument, so the
                ' derived subgroup is passed only when a record is created.
                problemas = objViaRapida.InserirCadastroFiscal(cadastro, contribuinte, Empresa.RazaoSocial, Empresa.RazaoSocial, "J - Jurídica", Date.Now, Empresa.CNPJ, logradouro, enderecoViabilidade.Numero, enderecoViabilidade.Bairro, complemento, cidade, UF, enderecoViabilidade.CEP, Empresa.Solicitante.Telefone, "", dadosImovel.AreaEstabelecimento, 0, cnae_principal, cnae_secundario, subgrupo, simplesNacional, "N", Date.Now, CadSis.WkCodUsuario)
            Else
                'Sem área
                problemas = objViaRapida.InserirCadastroFiscal(cadastro, contribuinte, Empresa.RazaoSocial, Empresa.RazaoSocial, "J - Jurídica", Date.Now, Empresa.CNPJ, logradouro, enderecoViabilidade.Numero, enderecoViabilidade.Bairro, complemento, cidade, UF, enderecoViabilidade.CEP, Empresa.Solicitante.Telefone, "", 0D, 0, cnae_principal, cnae_secundario, subgrupo, simplesNacional, "N", Date.Now, CadSis.WkCodUsuario)
            End If
            ' The log entry is written whatever InserirCadastroFiscal returned.
            objViaRapida.InserirLog(Date.Now, cadastro, contribuinte, Empresa.CNPJ, "CADASTRO", "")
        Else
            'Verifica área do estabelecimento (quando houver)
            If dadosImovel.AreaEstabelecimento.HasValue = True Then
                problemas = objViaRapida.AtualizarCadastroFiscal(cadastro, contribuinte, Empresa.RazaoSocial, Empresa.RazaoSocial, "J - Jurídica", Empresa.CNPJ, logradouro, enderecoViabilidade.Numero, enderecoViabilidade.Bairro, complemento, cidade, UF, enderecoViabilidade.CEP, Empresa.Solicitante.Telefone, "", dadosImovel.AreaEstabelecimento, cnae_principal, cnae_secundario, "N", Date.Now, CadSis.WkCodUsuario, simplesNacional)
            Else
                'Sem área
                problemas = objViaRapida.AtualizarCadastroFiscal(cadastro, contribuinte, Empresa.RazaoSocial, Empresa.RazaoSocial, "J - Jurídica", Empresa.CNPJ, logradouro, enderecoViabilidade.Numero, enderecoViabilidade.Bairro, complemento, cidade, UF, enderecoViabilidade.CEP, Empresa.Solicitante.Telefone, "", 0D, cnae_principal, cnae_secundario, "N", Date.Now, CadSis.WkCodUsuario, simplesNacional)
            End If
            'Inserindo log da atualização do cadastro fiscal
            objViaRapida.InserirLog(Date.Now, cadastro, contribuinte, Empresa.CNPJ, "ALTERAÇÃO", "")
        End If

        'Se o cadastro fiscal foi inserido com sucesso. Vai inserir os cnaes:
        If problemas > 0 Then
            'CNAES
            For a As Integer = 0 To (cnaes.Length - 1)
                ' A CNAE is inserted only if BuscarCnae finds no existing link for this fiscal
                ' code, so repeating an update does not duplicate CNAEs.
                SplashScreenManager.Default.SetWaitFormDescription("Inserindo cnaes no banco de dados")
                Application.DoEvents()
                If objViaRapida.BuscarCnae(cadastro, cnaes(a).Codigo) = 0 Then
                    objViaRapida.InserirCnae(cadastro, cnaes(a).Codigo)
                End If
            Next

            ' A partner whose Nome equals the company's RazaoSocial by plain string comparison is
            ' skipped. Each other partner is looked up as a taxpayer by Identificacao, and when
            ' BuscarSocio finds no link it is created if needed and linked. New partners get the
            ' company address, the requester's phone and e-mail, person type "F", and a CPF only
            ' when TipoIdentificacao is 1.
            For a As Integer = 0 To (Empresa.Socios.Length - 1)
                If Empresa.RazaoSocial <> Empresa.Socios(a).Nome Then
                    'Socios
                    SplashScreenManager.Default.SetWaitFormDescription("Inserindo sócios no banco de dados")
                    Application.DoEvents()
                    Dim contribuinte_socio As Integer = objViaRapida.BuscarContribuinte(Empresa.Socios(a).Identificacao)
                    If objViaRapida.BuscarSocio(3, cadastro, contribuinte_socio, CadSis.WkExercicio) = 0 Then
                        If contribuinte_socio = Nothing Then
                            Dim nextcodigo As Integer = objContribuinte.codigoautomatico()
                            Dim socio_cpf As String = ""
                            If Empresa.Socios(a).TipoIdentificacao = 1 Then socio_cpf = Empresa.Socios(a).Identificacao
                            contribuinte_socio = objViaRapida.InserirContribuinte(nextcodigo, Empresa.Socios(a).Nome, socio_cpf, "", enderecoViabilidade.TipoLogradouro.Descricao.ToUpper + " " + enderecoViabilidade.Logradouro.ToUpper, enderecoViabilidade.Numero, enderecoViabilidade.Bairro, complemento, cidade, UF, enderecoViabilidade.CEP, Empresa.Solicitante.Telefone, "", "BRASILEIRO(A)", "F", Empresa.Solicitante.Email, Date.Now, CadSis.WkCodUsuario)
                        End If
                        'Socio não cadastrado. Realiza o cadastro
                        objViaRapida.InserirSocio(3, cadastro, contribuinte_socio, CadSis.WkExercicio)
                    End If
                End If
            Next
        End If

        Return problemas
    End Function

    ''' <summary>
    ''' e.IsEmpty is set to False when the row has a CNPJ and an address array; otherwise it keeps
    ''' the value the grid supplied.
    ''' </summary>
    Private Sub gvProcotolo_MasterRowEmpty(sender As Object, e As MasterRowEmptyEventArgs) Handles gvProcotolo.MasterRowEmpty
        Dim view As GridView = CType(sender, GridView)
        Dim Empresas = view.GetRow(e.RowHandle)

        If Not IsNothing(Empresas.CNPJ) Then
            If Not IsNothing(Empresas.Estabelecimento.EnderecosViabilidade) Then
                If IsNothing(Empresas.Estabelecimento.EnderecosViabilidade) Then
                    e.IsEmpty = True
                Else
                    e.IsEmpty = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The addresses are copied into a List so the detail view receives an IList as its child data.
    ''' </summary>
    Private Sub gvProcotolo_MasterRowGetChildList(sender As Object, e As MasterRowGetChildListEventArgs) Handles gvProcotolo.MasterRowGetChildList
        Dim view As GridView = sender
        Dim Empresas = view.GetRow(e.RowHandle)

        If Not IsNothing(Empresas.CNPJ) Then
            If Not IsNothing(Empresas.Estabelecimento.EnderecosViabilidade) Then
                Dim col As New List(Of EnderecoViabilidade)
                For Each end_viabilidade In Empresas.Estabelecimento.EnderecosViabilidade
                    col.Add(end_viabilidade)
                Next
                e.ChildList = col
                gvEnderecosViabilidade.BestFitColumns()
            End If
        End If
    End Sub

    Private Sub gvProcotolo_MasterRowGetRelationCount(sender As Object, e As MasterRowGetRelationCountEventArgs) Handles gvProcotolo.MasterRowGetRelationCount
        ' Each company row has exactly one detail relation, the address list.
        e.RelationCount = 1
    End Sub

    Private Sub gvProcotolo_MasterRowGetRelationName(sender As Object, e As MasterRowGetRelationNameEventArgs) Handles gvProcotolo.MasterRowGetRelationName
        ' The grid uses this relation name to pick the detail view registered for that level, so
        ' it must match the level name in the grid designer.
        e.RelationName = "DetalhesEndereco"
    End Sub

    ''' <summary>
    ''' Applies the same nested test as gvProcotolo_MasterRowEmpty, but to the establishment's Cnaes
    ''' of the focused company.
    ''' </summary>
    Private Sub gvCnaes_MasterRowEmpty(sender As Object, e As MasterRowEmptyEventArgs)
        Dim view As GridView = gvProcotolo
        ' e.RowHandle is the address row; the company is the master row that shows it.
        Dim Empresas = view.GetRow(view.FocusedRowHandle)

        If Not IsNothing(Empresas.CNPJ) Then
            If Not IsNothing(Empresas.Estabelecimento.Cnaes) Then
                If IsNothing(Empresas.Estabelecimento.Cnaes) Then
                    e.IsEmpty = True
                Else
                    e.IsEmpty = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The CNAE list is taken from the establishment, not from the address, so every address row of
    ''' a company shows the same CNAE detail.
    ''' </summary>
    Private Sub gvEnderecosViabilidade_MasterRowGetChildList(sender As Object, e As MasterRowGetChildListEventArgs) Handles gvEnderecosViabilidade.MasterRowGetChildList
        Dim view As GridView = gvProcotolo
        ' e.RowHandle is the address row; the company is the master row that shows it.
        Dim Empresas = view.GetRow(view.FocusedRowHandle)

        If Not IsNothing(Empresas.CNPJ) Then
            If Not IsNothing(Empresas.Estabelecimento.Cnaes) Then
                Dim col As New List(Of Cnae)
                For Each licenciamento In Empresas.Estabelecimento.Cnaes
                    col.Add(licenciamento)
                Next
                e.ChildList = col
                gvCnaes.BestFitColumns()
            End If
        End If
    End Sub

    Private Sub gvEnderecosViabilidade_MasterRowGetRelationCount(sender As Object, e As MasterRowGetRelationCountEventArgs) Handles gvEnderecosViabilidade.MasterRowGetRelationCount
        ' Each address row has one detail relation, the CNAE list.
        e.RelationCount = 1
    End Sub

    Private Sub gvEnderecosViabilidade_MasterRowGetRelationName(sender As Object, e As MasterRowGetRelationNameEventArgs) Handles gvEnderecosViabilidade.MasterRowGetRelationName
        ' This name must match the CNAE level under the address level in the grid designer.
        e.RelationName = "DetalhesCnaes"
    End Sub

    Private Sub rbData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbData.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, and AtivarCampos rereads rbData
        ' each time.
        AtivarCampos()
    End Sub

    Private Sub btnRelatorio_Click(sender As Object, e As EventArgs) Handles btnRelatorio.Click
        ' This uses the VB default form instance, so repeated clicks bring the same report window
        ' forward instead of opening copies.
        FrmViaRapida_RelatorioImportacao.StartPosition = FormStartPosition.CenterScreen
        FrmViaRapida_RelatorioImportacao.Show()
        FrmViaRapida_RelatorioImportacao.Focus()
    End Sub
End Class
