''' <summary>
''' A Windows form that queries a licensing web service for company requests and imports the
''' selected companies into the local taxpayer and fiscal registers. On load it fills the
''' licence-status combo from one service client. The Consult button sends the date range and chosen
''' status to a second client to get protocol numbers, then fetches the requests for those protocols
''' and binds them to the grid. The Import button walks the selected grid rows: for companies of
''' this municipality it finds or creates the taxpayer, then inserts or updates the fiscal record
''' through GravarCadastroFiscal, which also links CNAE activities and partners. Both services
''' receive the four credential fields read from configuration when the form is built, and a
''' DevExpress wait form reports progress throughout.
''' </summary>
Public Class FrmViaRapida_ConsultaEmpresas

    Protected objViaRapida As New dbViaRapida
    Protected objLogradouro As New dbLogradouro
    Protected objContribuinte As New dbContribuinte
    Protected objFiscal As New dbCadastro_Fiscal

    ''' <summary>
    ''' Field initializers run in declaration order, so objViaRapida already exists when these
    ''' configuration reads run. The pair without a suffix goes into the SOAP authentication header,
    ''' and the _sil pair goes into the client's transport credentials.
    ''' </summary>
    Protected usuario As String = objViaRapida.BuscarConfig("usuarioMunicipio")
    Protected password As String = objViaRapida.BuscarConfig("passwordMunicipio")
    Protected usuario_sil As String = objViaRapida.BuscarConfig("usuarioWebService")
    Protected password_sil As String = objViaRapida.BuscarConfig("passwordWebService")

    Public Sub CarregarLicencas()
        Dim Retorno As Integer
        Dim erro As String = ""

        'CONECTAR COM WEB SERVICE
        Dim objProxy As New GalmeVel.AuxiliaresClient
        ' Two separate logins are used: the header object carries the municipal user and password,
        ' while ClientCredentials carries the web-service user and password.
        Dim objHeader As New GalmeVel.AuthenticationHeader
        objHeader.Username = usuario
        objHeader.Password = password
        objProxy.ClientCredentials.UserName.UserName = usuario_sil
        objProxy.ClientCredentials.UserName.Password = password_sil

        'CHAMAR METODO DO WEB SERVICE
        Dim Status As GalmeVel.StatusInformarLicenca() = SemContexto(Function() objProxy.ConsultarStatusLicenciamento(objHeader, Retorno, erro))

        'CARREGAR NO VIEW COMO COMBOBOX
        cmbStatusLicenca.DataSource = Status
        ' Each combo item shows the Descricao property of the returned status and exposes its Id
        ' as the value that btnConsultar_Click later sends as the status filter.
        cmbStatusLicenca.ValueMember = "Id"
        cmbStatusLicenca.DisplayMember = "Descricao"
        ' Preselects the status whose Id is 5 once the list is bound. The service's Retorno code
        ' is set by the call above, and it is checked only after binding.
        cmbStatusLicenca.SelectedValue = 5

        'TRATAR ERROS
        If Retorno = 95 Then
            ' Only codes 95 (expired password) and 99 (invalid login) produce a message. Any other
            ' code shows nothing, and the combo keeps whatever list came back.
            MsgBox("Senha do usuário esta expirada!")
        End If

        If Retorno = 99 Then
            MsgBox("Usuário ou Senha Inválida!")
        End If
    End Sub

    Private Sub cmbStatusLicenca_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbStatusLicenca.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Pressing Delete sets the selected value to -1, so the status filter sent in
            ' btnConsultar_Click no longer carries the status that was chosen.
            cmbStatusLicenca.SelectedValue = -1
        End If
    End Sub

    Private Sub FrmViaRapida_ConsultaEmpresas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarregarLicencas()
    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click

        ' The wait form is opened over the parent form. The Application.DoEvents calls in this
        ' method let it repaint between the blocking service calls, which run on the UI thread.
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
        Application.DoEvents()

        Dim Retorno As Integer

        'CONECTAR COM WEB SERVICE
        Application.DoEvents()
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Conectando ao webService")

        Dim objProxy As New SILOperacionais_webservice.OperacionaisClient
        Dim objHeader As New SILOperacionais_webservice.AuthenticationHeader
        Application.DoEvents()
        objHeader.Username = usuario
        objHeader.Password = password
        objProxy.ClientCredentials.UserName.UserName = usuario_sil
        objProxy.ClientCredentials.UserName.Password = password_sil

        Dim erro As String

        'CONSULTAR AS EMPRESAS DA LICENÇA SELECIONADA

        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Buscando protocolos")
        ' The first call returns protocol numbers for the period between the two date pickers and
        ' the selected status. The arguments passed as Nothing leave the service's other filters
        ' unset.
        Dim ProtColeta As String() = SemContexto(Function() objProxy.ConsultarNumeroProtocolos(objHeader, txtPeriodoInicial.Value, txtPeriodoFinal.Value, Nothing, cmbStatusLicenca.SelectedValue, Nothing, Nothing, Nothing, Retorno, erro))
        Application.DoEvents()

        ' The code treats 100 as the only success code. On any other value the error text stays on
        ' screen for 100 ms, then the wait form closes, and the grid keeps its previous contents.
        If Retorno <> 100 Then
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Erro de conexão com o web service")
            Threading.Thread.Sleep(100)
            DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            Exit Sub
        End If

        ' The protocol array from the first call is sent back to get full Solicitacao records.
        ' Each record becomes one grid row, and btnImportar_Click later reads it back as a
        ' Solicitacao.
        Dim Empresa As SILOperacionais_webservice.Solicitacao() = SemContexto(Function() objProxy.ConsultarProtocolo(objHeader, ProtColeta, Retorno, erro))
        Application.DoEvents()

        'ASSOCIAR CONSULTA À GRID
        GridConsulta.DataSource = Empresa
        ' Column filters and the find panel are reset so that no filter left from an earlier query
        ' hides rows of the new result.
        GridView1.ClearColumnsFilter()  'LIMPA FILTROS DE COLUNA
        GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus    'DEFINE ESTILO DO FOCUS
        GridView1.OptionsFind.ClearFindOnClose = True   'LIMPAR PESQUISA AO FECHAR O PAINEL
        Application.DoEvents()

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    Private Sub btnDetalhar_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles btnDetalhar.ButtonClick

        ' The row is read from whichever view has focus, cast to GridView, and the row object
        ' under its focused row handle is passed unchanged to the detail form.
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(GridConsulta.FocusedView, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim rowItem As Object = view.GetRow(view.FocusedRowHandle)

        ' The detail dialog is modal, and the Using block disposes it as soon as it closes.
        Using frmDetalhes As New FrmViaRapida_DetalhesLicenca(rowItem)
            frmDetalhes.ShowDialog()
        End Using

    End Sub

    Private Sub btnImportar_Click(sender As Object, e As EventArgs) Handles btnImportar.Click
        DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(BackupWaitForm), True, True)
        Application.DoEvents()

        Dim idrcps As Integer = 0
        Dim idcontribuinte As Integer = 0

        Dim Empresa As SILOperacionais_webservice.Empresa

        Dim ImportadosCadastro As New ArrayList

        ' GetSelectedRows returns row handles rather than data indexes. Handles below zero, such
        ' as group rows, are skipped by the id >= 0 test below.
        Dim linhas() As Integer = GridView1.GetSelectedRows    'RECUPERAR LINHAS SELECIONADAS
        Dim i As Integer
        For i = 0 To linhas.Length - 1
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("...")
            Application.DoEvents()

            Dim id As Integer = linhas(i)
            If id >= 0 Then

                Dim Solicitacao As SILOperacionais_webservice.Solicitacao = DirectCast(GridView1.GetRow(id), SILOperacionais_webservice.Solicitacao)
                Empresa = Solicitacao.Empresa

                Dim idsoc As Integer = 0

                Dim Cnpj As String = ""
                Dim Cpf As String = ""

                If Empresa.Cpnj.Length > 11 Then
                    Cnpj = ""
                    Cpf = Empresa.Cpnj
                Else
                    Cnpj = Empresa.Cpnj
                    Cpf = ""
                End If

                'VERIFICAR SE EMPRESA É DO MUNICIPIO
                If Empresa.Municipio.Nome = objViaRapida.BuscarCidadeEmpresa() Then
                    'BUSCAR CIDADE
                    Dim CidadeEmpresa As Integer = objViaRapida.BuscarCidade
                    ' The city comes from the local configuration lookup, not from the service
                    ' data, while the state is resolved from the company's state abbreviation.
                    Dim UFEmpresa As Integer = objViaRapida.BuscarUF(Empresa.Municipio.Estado.Sigla)

                    '?-VERIFICAR SE CONTRIBUINTE ESTÁ CADASTRADO
                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Buscando contribuinte")
                    ' A result of 0 means the document number was not found, and the code then
                    ' creates the taxpayer.
                    idcontribuinte = objViaRapida.BuscarContribuinte(Empresa.Cpnj)
                    Application.DoEvents()

                    'SE NÃO 
                    If idcontribuinte = 0 Then
                        'GERAR CODIGO
                        idcontribuinte = objContribuinte.codigoautomatico()

                        'CADASTRAR NO SISTEMA
                        '1-CADASTRO CONTRIBUINTE
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Inserindo contribuinte no banco de dados")
                        ' A new taxpayer code is generated first, but the id returned by
                        ' InserirContribuinte is the one kept. The address joins the street type
                        ' and street name in upper case, and each phone joins its area code and
                        ' number, so "11" and "5551234" become "115551234".
                        idcontribuinte = objViaRapida.InserirContribuinte(idcontribuinte, Empresa.NomeEmpresa, Cnpj, Cpf, Empresa.TipoLogradouro.NomeLogradouro.ToUpper & " " & Empresa.Logradouro.ToUpper, Empresa.Numero, Empresa.Bairro, Empresa.Complemento, CidadeEmpresa, UFEmpresa, Empresa.Cep, Empresa.DDD1 & Empresa.Telefone1, Empresa.DDD2 & Empresa.Telefone2, "BRASILEIRO(A)", "J", Empresa.Email, Date.Now, CadSis.WkCodUsuario)
                        Application.DoEvents()
                    End If

                    '?-VERIFICAR SE CNPJ EMPRESA ESTA CADASTRADO - QUERY BUSCAR CADASTRO FISCAL
                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Buscando CNPJ/CPF no cadastro fiscal")
                    ' A fiscal record id greater than 0 selects the update path ("A", passing that
                    ' id). Otherwise the insert path ("N") runs and a new id is generated inside
                    ' GravarCadastroFiscal.
                    idrcps = objViaRapida.BuscarCadastroFiscal(Empresa.Cpnj)
                    Application.DoEvents()

                    'SE TIVER ATUALIZAR OS DADOS
                    If idrcps > 0 Then
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Atualizando cadastro fiscal no banco de dados")
                        Application.DoEvents()
                        idsoc = GravarCadastroFiscal(idcontribuinte, Empresa, CidadeEmpresa, UFEmpresa, "A", idrcps)
                        ' GravarCadastroFiscal returns 0 when the save failed, and then only a
                        ' message is shown for one second. The loop goes on to the next selected
                        ' row either way.
                        If idsoc = 0 Then
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Ops!")
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Erro ao atualizar o cadastro " & idrcps & " No cadastro fiscal")
                            Threading.Thread.Sleep(1000)
                        Else
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Registro atualizado com sucesso")
                            Threading.Thread.Sleep(500)
                        End If
                        Application.DoEvents()

                    Else
                        '2-CADASTRO CADASTRO FISCAL
                        'SE NÃO INSERIR OS DADOS NO BANCO
                        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Inserindo cadastro fiscal no banco de dados")
                        Threading.Thread.Sleep(500)
                        Application.DoEvents()
                        idsoc = GravarCadastroFiscal(idcontribuinte, Empresa, CidadeEmpresa, UFEmpresa, "N")

                        Application.DoEvents()
                        If idsoc = 0 Then
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Ops!")
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Erro ao cadastrar o CNPJ" & Empresa.Cpnj & " No cadastro fiscal")
                            Threading.Thread.Sleep(1000)
                        Else
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Por favor, aguarde...")
                            DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Registro importado com sucesso")
                            Threading.Thread.Sleep(1000)
                        End If
                        Application.DoEvents()
                    End If
                Else
                    ' A company whose municipality name does not equal the configured city name is
                    ' not imported. A log entry marked ERRO is written for it instead.
                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Atenção!")
                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("O CNPJ" & Empresa.Cpnj & " não é deste município")
                    Threading.Thread.Sleep(1000)
                    objViaRapida.InserirLog(Date.Now, idrcps, idcontribuinte, Empresa.Cpnj, "ERRO", "Empresa não é do município. ")
                End If
                Application.DoEvents()
            End If
            Application.DoEvents()
        Next

        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormCaption("Fim da importação")
        DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("")
        Threading.Thread.Sleep(2000)
        Application.DoEvents()

        DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()

    End Sub

    ''' <summary>
    ''' Saves one company's fiscal record and returns the id reported by the insert or update call,
    ''' with 0 meaning failure. Any status other than "N" updates the record given in cadastro, so
    ''' the update path needs that argument.
    ''' </summary>
    Public Function GravarCadastroFiscal(contribuinte As Integer, Empresa As SILOperacionais_webservice.Empresa, cidade As Integer, UF As Integer, status As Char, Optional cadastro As Integer = 0)
        Dim cnaes As SILOperacionais_webservice.AtividadeCNAE() = Empresa.AtividadesCNAE

        Dim atividadeInicial As Integer = 0
        Dim atividadeSecundaria As Integer = 0

        Dim classificacao As String = "OUTROS"

        ' The street is looked up by name alone. When it is missing, a new street is saved with a
        ' generated code and then looked up again to get its id.
        Dim logradouro As Integer = objViaRapida.BuscarLogradouro(Empresa.Logradouro)
        Dim idsoc As Integer = 0

        Application.DoEvents()
        If logradouro = 0 Then
            Dim codigolog As Integer = objLogradouro.codigoautomatico()
            objLogradouro.Gravar(codigolog, Empresa.TipoLogradouro.NomeLogradouro.ToUpper, Empresa.TipoLogradouro.NomeLogradouro.ToUpper & " " & Empresa.Logradouro.ToUpper, "", "")
            Application.DoEvents()
            logradouro = objViaRapida.BuscarLogradouro(Empresa.Logradouro)
            Application.DoEvents()
        End If

        'CLASSIFICAÇÃO
        If Empresa.Mei Then
            classificacao = "MEI"
        End If

        ' The first CNAE becomes the main activity and the second the secondary one. With three
        ' CNAEs, ids [0] and [1] fill these fields and the third reaches the database only through
        ' the CNAE loop below. With none, both fields stay 0.
        If cnaes.Length > 0 Then
            atividadeInicial = cnaes(0).Id
        End If

        If cnaes.Length > 1 Then
            atividadeSecundaria = cnaes(1).Id
        End If

        '2-CADASTRO CADASTRO FISCAL
        'SE NÃO INSERIR OS DADOS NO BANCO
        If status = "N" Then
            ' On insert the fiscal code is generated here and stored back in cadastro. The log
            ' entry and the CNAE and partner links that follow use this code, not idsoc.
            cadastro = objFiscal.codigoautomatico()
            Application.DoEvents()
            idsoc = objViaRapida.InserirCadastroFiscal(cadastro, contribuinte, Empresa.NomeEmpresa, Empresa.NomeEmpresa, "J - Jurídica", Empresa.HoraInclusao, Empresa.Cpnj, logradouro, Empresa.Numero, Empresa.Bairro, Empresa.Complemento, cidade, UF, Empresa.Cep, Empresa.DDD1 & Empresa.Telefone1, Empresa.DDD2 & Empresa.Telefone2, Empresa.AreaEstabelecimento, 0, atividadeInicial, atividadeSecundaria, classificacao, Nothing, "N", Date.Now, CadSis.WkCodUsuario)
            objViaRapida.InserirLog(Date.Now, cadastro, contribuinte, Empresa.Cpnj, "CADASTRO", "")
        Else
            '3-ALTERAR CADASTRO FISCAL
            idsoc = objViaRapida.AtualizarCadastroFiscal(cadastro, contribuinte, Empresa.NomeEmpresa, Empresa.NomeEmpresa, "J - Jurídica", Empresa.Cpnj, logradouro, Empresa.Numero, Empresa.Bairro, Empresa.Complemento, cidade, UF, Empresa.Cep, Empresa.DDD1 & Empresa.Telefone1, Empresa.DDD2 & Empresa.Telefone2, Empresa.AreaEstabelecimento, atividadeInicial, atividadeSecundaria, "N", Date.Now, CadSis.WkCodUsuario, Nothing)
            ' Both the insert and update paths write a log entry, whether the save succeeded or
            ' not.
            objViaRapida.InserirLog(Date.Now, cadastro, contribuinte, Empresa.Cpnj, "ALTERAÇÃO", "")
        End If

        ' CNAEs and partners are linked only after a successful save.
        If idsoc > 0 Then
            'VERIFICAR CNAES
            Dim i As Integer = 0
            For i = 0 To cnaes.Length - 1
                DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Inserindo cnaes no banco de dados")
                Application.DoEvents()
                ' A CNAE is inserted only when BuscarCnae reports 0 for this fiscal record, so
                ' running the import again does not create duplicate links.
                If objViaRapida.BuscarCnae(cadastro, cnaes(i).Id) = 0 Then
                    objViaRapida.InserirCnae(cadastro, cnaes(i).Id)
                End If
            Next

            'VERIFICAR SOCIO
            For i = 0 To Empresa.Socios.Length - 1
                ' A partner whose name equals the company name is skipped, so a sole-owner company
                ' is not listed as its own partner.
                If Empresa.NomeEmpresa <> Empresa.Socios(i).NomeResponsavel Then
                    DevExpress.XtraSplashScreen.SplashScreenManager.Default.SetWaitFormDescription("Inserindo sócios no banco de dados")
                    Application.DoEvents()
                    ' The partner is found as a taxpayer by CPF, and 0 means not found. The
                    ' partner link is checked with the fixed first argument 3 and the current
                    ' fiscal year, and it is added only when that check returns 0.
                    Dim CpfSoc As Integer = objViaRapida.BuscarContribuinte(Empresa.Socios(i).CPFResponsavel)
                    If objViaRapida.BuscarSocio(3, cadastro, CpfSoc, CadSis.WkExercicio) = 0 Then
                        'INSERIR SOCIO
                        If CpfSoc = 0 Then
                            ' A missing partner is created as a natural person ("F"). The
                            ' company's address, phones and email are used, because the service
                            ' record gives only the partner's name and CPF.
                            CpfSoc = objContribuinte.codigoautomatico()
                            CpfSoc = objViaRapida.InserirContribuinte(CpfSoc, Empresa.Socios(i).NomeResponsavel, Empresa.Socios(i).CPFResponsavel, "", Empresa.TipoLogradouro.NomeLogradouro.ToUpper & " " & Empresa.Logradouro, Empresa.Numero, Empresa.Bairro, Empresa.Complemento, cidade, UF, Empresa.Cep, Empresa.DDD1 & Empresa.Telefone1, Empresa.DDD2 & Empresa.Telefone2, "BRASILEIRO(A)", "F", Empresa.Email, Date.Now, CadSis.WkCodUsuario)
                        End If
                        objViaRapida.InserirSocio(3, cadastro, CpfSoc, CadSis.WkExercicio)
                    End If
                Else
                    Continue For
                End If
            Next
        End If
        ' The caller reads 0 as failure and any positive value as a saved record.
        Return idsoc
    End Function

End Class
