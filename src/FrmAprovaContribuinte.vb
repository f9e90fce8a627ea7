' Lists taxpayer registrations submitted on the web, filtered by status, and lets the operator
' print, approve or refuse the selected row from action columns in the grid. Every refresh path
' (load, timer tick, option clicks, refresh button) turns the three status options into the same
' status string and reloads the grid through objAprovaContribuinte.AlimentaGrid. Approval takes
' one of two routes. "Escritorio" records are saved through dbEscritorio_Fiscal. Other types are
' saved as local contributors, and "InstituicaoFinanceira" or "Tomador" also get a fiscal
' registration with their CNAE codes, service items and partners copied from the web tables. Each
' completed outcome opens the modal email form and writes a log entry from the handler's shared
' locals descricao, tipoLog, acao, pesquisa and codigo, which the Catch block also logs.
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json
Imports RestSharp
Imports DevExpress.XtraSplashScreen

Public Class FrmAprovaContribuinte
    ''' <summary>
    ''' Main data helper for this form: loads the grid, looks up web and local records, changes web
    ''' status, and inserts fiscal data, CNAEs, services and partners.
    ''' </summary>
    Protected objAprovaContribuinte As New dbAprovaContribuinte
    Protected objContribuinteEmail As New dbContribuinteEmail
    ''' <summary>
    ''' Writes the audit entry for every approve/refuse outcome and for any exception caught in the
    ''' grid click handler.
    ''' </summary>
    Protected objContribuinteLog As New dbContribuinteLog
    ''' <summary>
    ''' Used only on the "Escritorio" approval route, to find an existing office by CPF/CNPJ or to
    ''' save one.
    ''' </summary>
    Protected objEscritorio_Fiscal As New dbEscritorio_Fiscal

    ''' <summary>
    ''' Builds the status filter from the three options. If none is checked, situacao stays empty
    ''' and AlimentaGrid receives "". The Ifs run in order, so a later checked option would override
    ''' an earlier one.
    ''' </summary>
    Private Sub FrmAprovaContribuinte_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim situacao As String = ""

        If RaAguardando.Checked = True Then
            situacao = "aguardando"
        End If

        If RaAprovados.Checked = True Then
            situacao = "aprovado"
        End If

        If RaRecusados.Checked = True Then
            situacao = "recusado"
        End If
        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)
    End Sub

    ''' <summary>
    ''' Acts only on columns 7 (print), 8 (approve) and 9 (refuse). The log values are declared
    ''' outside the Try so the Catch block can log whatever state the steps reached before failing.
    ''' </summary>
    Private Sub DtGrid_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DtGrid.CellContentClick

        Dim descricao As String = ""
        Dim tipoLog As String = ""
        Dim acao As String = ""
        Dim destinatario As String = ""
        ' Fiscal registration code. It is set from BuscarCadastroFiscal or a new automatic code
        ' and stays 0 on every route that never reaches the fiscal step, which is what gets logged
        ' then.
        Dim pesquisa As Integer = 0
        ' Local contributor code from ObterCodigoContribuinte. It stays 0 on the "Escritorio"
        ' route, the already-approved route and the refuse route.
        Dim codigo As Integer = 0

        Try
            If e.ColumnIndex = 7 Or e.ColumnIndex = 8 Or e.ColumnIndex = 9 Then
                Application.DoEvents()
                Dim situacao As String = ""
                Dim retorno As String = ""
                Dim confirmacao As String = ""
                'Verificar se as configurações de email estão parametrizadas
                retorno = objAprovaContribuinte.VeririficaConfigEmail()
                ' A non-empty return is an error text. The handler stops before any of the three
                ' actions, including printing, so email settings must be configured even to print.
                If Not retorno = "" Then
                    MsgBox(retorno)
                    Exit Sub
                End If

                If RaAguardando.Checked = True Then
                    situacao = "aguardando"
                End If

                If RaAprovados.Checked = True Then
                    situacao = "aprovado"
                End If

                If RaRecusados.Checked = True Then
                    situacao = "recusado"
                End If

                Dim numLinha As Int32
                ' The action uses the first selected row, not e.RowIndex, so it applies to
                ' whichever row is selected. It returns -1 when nothing is selected, and then the
                ' click does nothing.
                numLinha = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
                If numLinha > -1 Then
                    ' These fixed cell positions must match the grid that AlimentaGrid builds: 0
                    ' web code, 1 name, 2 CPF, 4 CNPJ, 5 email.
                    Dim codigoContribuinte As Integer = DtGrid.Rows(numLinha).Cells(0).Value
                    ' Read before the branch so approval can detect an already authorised record;
                    ' "S" is the value treated as already approved.
                    confirmacao = objAprovaContribuinte.BuscaSituacaoContribuinte(codigoContribuinte)
                    Dim email As String = DtGrid.Rows(numLinha).Cells(5).Value
                    Dim nome As String = DtGrid.Rows(numLinha).Cells(1).Value
                    Dim cpf As String = DtGrid.Rows(numLinha).Cells(2).Value
                    Dim cnpj As String = DtGrid.Rows(numLinha).Cells(4).Value

                    ' Count of local records with this CPF/CNPJ. Zero means the approval creates a
                    ' new contributor, and the count is also handed to the email form.
                    Dim contarcpfcnpj As Integer = objAprovaContribuinte.ContaCPFCNPJ(cpf, cnpj)
                    ' Evaluated for all three columns, though only approve and refuse stop when
                    ' there is no connection.
                    Dim internet As Boolean = objContribuinteEmail.VerificaConexao

                    'ação de impressão
                    If e.ColumnIndex = 7 Then
                        ' The loading splash covers the parent form while the report is prepared.
                        ' It is closed before Show, and the Catch block closes it too if loading
                        ' fails.
                        SplashScreenManager.ShowForm(Me.ParentForm, GetType(FrmCarregando), False, False, False)
                        Application.DoEvents()
                        Dim rptFolha As New Stimulsoft.Report.StiReport
                        Dim conexao As String = ""
                        ' The template comes from the wk_caminho_rel folder. Its databases are
                        ' cleared and replaced by one named "fonte_dados" using rel_caminho, so
                        ' the template's stored connection is not used, and the name must match
                        ' what the template's sources refer to.
                        rptFolha.Load(wk_caminho_rel & "\rel_contribuinte_aprova.mrt")
                        rptFolha.Dictionary.Databases.Clear()
                        rptFolha.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))
                        ' Shows the current user as code and name joined by a hyphen, e.g. code 5
                        ' and user ADMIN give "5-ADMIN".
                        rptFolha.Dictionary.Variables("usuario").Value = WkCodUsuario & "-" & WkUsuario


                        ' The template must contain a data band named "DataBand1" whose source is
                        ' SQL. Its query is replaced so the report covers only this contributor's
                        ' code.
                        Dim databand As Stimulsoft.Report.Components.StiDataBand = CType(rptFolha.GetComponentByName("DataBand1"), Stimulsoft.Report.Components.StiDataBand)
                        Dim dsItem As Stimulsoft.Report.Dictionary.StiSqlSource = databand.DataSource
                        Dim strSelect As String = ""

                        strSelect = "SELECT web_tb_contribuinte.codigo, web_tb_contribuinte.nome, web_tb_contribuinte.cpf, web_tb_contribuinte.rg, web_tb_contribuinte.cnpj, web_tb_contribuinte.logradouro, web_tb_contribuinte.numero, web_tb_contribuinte.bairro, web_tb_contribuinte.complemento, web_tb_contribuinte.cep, web_tb_contribuinte.tel_residencial, web_tb_contribuinte.tel_comercial, web_tb_contribuinte.celular, web_tb_contribuinte.estadocivil, web_tb_contribuinte.nacionalidade, web_tb_contribuinte.sexo, web_tb_contribuinte.pessoa, web_tb_contribuinte.email,web_tb_contribuinte.senha,web_tb_contribuinte.tipo_contribuinte, tb_estados.EstadoSigla, tb_cidades.CidNome FROM web_tb_contribuinte LEFT JOIN tb_cidades ON web_tb_contribuinte.cidade = tb_cidades.CidadeID LEFT JOIN tb_estados ON web_tb_contribuinte.uf = tb_estados.EstadoID WHERE web_tb_contribuinte.codigo = " & codigoContribuinte
                        dsItem.SqlCommand = strSelect

                        ' Compiles the template after its dictionary and query were changed, then
                        ' closes the splash before the viewer opens.
                        rptFolha.Compile()
                        SplashScreenManager.CloseForm()
                        rptFolha.Show()
                        Application.DoEvents()

                        'ação de aprovação
                    ElseIf e.ColumnIndex = 8 Then
                        Application.DoEvents()
                        ' Later steps read Rows(0) of this table, so at least one web record must
                        ' match the CPF/CNPJ. With none, the exception is caught and logged.
                        Dim dtContribuinteWeb As DataTable = objAprovaContribuinte.BuscarContribuinteWeb(cpf, cnpj)
                        Dim aprovado As Boolean

                        'validar a conexão
                        If internet = False Then
                            Application.DoEvents()
                            MsgBox("não é possível aprovar o contribuinte selecionado, verifique sua conexão com a internet!")
                            Exit Sub
                        End If

                        'Verifica se o contribuinte ja foi aprovado
                        If confirmacao = "S" Then
                            Application.DoEvents()

                            ' For an already approved record, the only option offered is to resend
                            ' the approval email and log it. Answering No does nothing, and the
                            ' handler exits either way, so no record is saved again.
                            If MsgBox("Contribuinte já autorizado, deseja reenviar email de confirmação?", vbYesNo) = vbYes Then
                                aprovado = True
                                Call ContribuinteEmail(email, aprovado, nome, contarcpfcnpj)
                                descricao = "Contribuinte já autorizado no sistema"
                                tipoLog = "ALTERAÇÃO"
                                Application.DoEvents()
                                MsgBox(descricao, vbInformation)
                                objContribuinteLog.InserirLog(Date.Now, WkCodUsuario, pesquisa, codigo, tipoLog, acao, descricao)
                            End If
                            Exit Sub
                        End If

                        'se o tipo de contribuinte for Escritório, fazer apenas o cadastro do mesmo
                        If dtContribuinteWeb.Rows(0).Item("tipo_contribuinte") = "Escritorio" Then
                            ' Returns 0 when no office exists for this CPF/CNPJ; otherwise the
                            ' existing office code is updated instead of a new one being created.
                            Dim pesquisaEscritorio As Integer = objEscritorio_Fiscal.BuscarEscritorioCodigo(cpf, cnpj)
                            Dim nomeEscritorio As String = ""
                            Dim cpfEscritorio As String = ""
                            Dim rgEscritorio As String = ""
                            Dim cnpjEscritorio As String = ""
                            Dim logradouroEscritorio As String = ""
                            Dim numeroEscritorio As String = ""
                            Dim bairroEscritorio As String = ""
                            Dim complemento As String = ""
                            Dim cidadeEscritorio As Integer = 0
                            Dim ufEscritorio As Integer = 0
                            Dim cepEscritorio As String = ""
                            Dim telefoneEscritorio As String = ""
                            Dim tel_comercialEscritorio As String = ""
                            ' Declared as Object, unlike the other fields, so a non-null value
                            ' keeps the column's own type when passed to Gravar.
                            Dim celularEscritorio As Object
                            Dim nacionalidadeEscritorio As String = ""
                            Dim emailEscritorio As String = ""
                            Dim senhaEscritorio As String = ""

                            ' Each column is copied only when it is not DBNull, so null fields
                            ' reach Gravar as the defaults "" or 0.
                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("nome")) Then
                                nomeEscritorio = dtContribuinteWeb.Rows(0)("nome")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("cpf")) Then
                                cpfEscritorio = dtContribuinteWeb.Rows(0)("cpf")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("rg")) Then
                                rgEscritorio = dtContribuinteWeb.Rows(0)("rg")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("cnpj")) Then
                                cnpjEscritorio = dtContribuinteWeb.Rows(0)("cnpj")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("logradouro")) Then
                                logradouroEscritorio = dtContribuinteWeb.Rows(0)("logradouro")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("numero")) Then
                                numeroEscritorio = dtContribuinteWeb.Rows(0)("numero")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("bairro")) Then
                                bairroEscritorio = dtContribuinteWeb.Rows(0)("bairro")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("complemento")) Then
                                complemento = dtContribuinteWeb.Rows(0)("complemento")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("cidade")) Then
                                cidadeEscritorio = dtContribuinteWeb.Rows(0)("cidade")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("uf")) Then
                                ufEscritorio = dtContribuinteWeb.Rows(0)("uf")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("cep")) Then
                                cepEscritorio = dtContribuinteWeb.Rows(0)("cep")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("tel_residencial")) Then
                                telefoneEscritorio = dtContribuinteWeb.Rows(0)("tel_residencial")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("tel_comercial")) Then
                                tel_comercialEscritorio = dtContribuinteWeb.Rows(0)("tel_comercial")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("celular")) Then
                                celularEscritorio = dtContribuinteWeb.Rows(0)("celular")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("nacionalidade")) Then
                                nacionalidadeEscritorio = dtContribuinteWeb.Rows(0)("nacionalidade")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("email")) Then
                                emailEscritorio = dtContribuinteWeb.Rows(0)("email")
                            End If

                            If Not IsDBNull(dtContribuinteWeb.Rows(0)("senha")) Then
                                senhaEscritorio = dtContribuinteWeb.Rows(0)("senha")
                            End If

                            ' The prefix marks office entries in the log. For a new office the
                            ' description stays just this prefix.
                            descricao = "[Escritorio] "
                            ' New office: take the next automatic code and insert. Existing
                            ' office: Gravar with the found code only after the operator confirms
                            ' the password update.
                            If pesquisaEscritorio = 0 Then
                                Application.DoEvents()
                                aprovado = True
                                pesquisaEscritorio = objEscritorio_Fiscal.codigoautomatico
                                objEscritorio_Fiscal.Gravar(pesquisaEscritorio, nomeEscritorio, cpfEscritorio, rgEscritorio, cnpjEscritorio, logradouroEscritorio, numeroEscritorio, bairroEscritorio, complemento, cidadeEscritorio, ufEscritorio, cepEscritorio, telefoneEscritorio, tel_comercialEscritorio, celularEscritorio, nacionalidadeEscritorio, emailEscritorio, senhaEscritorio)
                                objAprovaContribuinte.AlterarWebContribuinteAprovado(codigoContribuinte)
                                tipoLog = "NOVO"
                            ElseIf pesquisaEscritorio <> 0 Then
                                If MsgBox("Contribuinte já cadastrado no sistema, deseja atualizar a senha?", vbYesNo) = vbYes Then
                                    Application.DoEvents()
                                    aprovado = True
                                    objEscritorio_Fiscal.Gravar(pesquisaEscritorio, nomeEscritorio, cpfEscritorio, rgEscritorio, cnpjEscritorio, logradouroEscritorio, numeroEscritorio, bairroEscritorio, complemento, cidadeEscritorio, ufEscritorio, cepEscritorio, telefoneEscritorio, tel_comercialEscritorio, celularEscritorio, nacionalidadeEscritorio, emailEscritorio, senhaEscritorio)
                                    objAprovaContribuinte.AlterarWebContribuinteAprovado(codigoContribuinte)

                                    tipoLog = "ALTERAÇÃO"
                                    descricao = descricao & "CPF/CNPJ já cadastrado no sistema. Senha atualizada"
                                Else
                                    Application.DoEvents()
                                    Dim observacao As String = "CPF/CNPJ já cadastrado no sistema. "
                                    aprovado = False
                                    descricao = descricao & observacao & "Senha não atualizada no sistema. "
                                    objAprovaContribuinte.AlterarWebContribuinteRecusado(codigoContribuinte, observacao)
                                    Call ContribuinteEmail(email, aprovado, nome, contarcpfcnpj)
                                    objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)

                                    objContribuinteLog.InserirLog(Date.Now, WkCodUsuario, pesquisa, pesquisaEscritorio, tipoLog, acao, descricao)
                                    Exit Sub
                                End If
                            End If
                            ' Office entries are logged here with the office code in the
                            ' contributor-code position. The check further down stops a second log
                            ' entry for this type.
                            objContribuinteLog.InserirLog(Date.Now, WkCodUsuario, pesquisa, pesquisaEscritorio, tipoLog, acao, descricao)
                            objAprovaContribuinte.AlterarWebContribuinteAprovado(dtContribuinteWeb.Rows(0)("codigo"))

                            'Se o contribuinte for de outro tipo, fazer seu cadastro com relação fiscal
                        Else
                            ' Zero local matches means a new contributor. GravarContribuinte's
                            ' second argument is False for a new record and True when updating an
                            ' existing one after confirmation, and codigo is then read back by
                            ' CPF/CNPJ.
                            If contarcpfcnpj = 0 Then
                                aprovado = True
                                objAprovaContribuinte.GravarContribuinte(codigoContribuinte, False)
                                codigo = objAprovaContribuinte.ObterCodigoContribuinte(cpf, cnpj)
                                Application.DoEvents()
                                tipoLog = "NOVO"
                            Else
                                If MsgBox("Contribuinte já cadastrado no sistema, deseja atualizar a senha?", vbYesNo) = vbYes Then
                                    aprovado = True
                                    objAprovaContribuinte.GravarContribuinte(codigoContribuinte, True)
                                    codigo = objAprovaContribuinte.ObterCodigoContribuinte(cpf, cnpj)
                                    Application.DoEvents()
                                    tipoLog = "ALTERAÇÃO"
                                    descricao = "CPF/CNPJ já cadastrado no sistema. Senha atualizada"
                                Else
                                    Dim observacao As String = "CPF/CNPJ já cadastrado no sistema. "
                                    aprovado = False
                                    descricao = observacao & "Senha não atualizada no sistema. "
                                    objAprovaContribuinte.AlterarWebContribuinteRecusado(codigoContribuinte, observacao)
                                    codigo = objAprovaContribuinte.ObterCodigoContribuinte(cpf, cnpj)
                                    Application.DoEvents()
                                    Call ContribuinteEmail(email, aprovado, nome, contarcpfcnpj)
                                    objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)

                                    objContribuinteLog.InserirLog(Date.Now, WkCodUsuario, pesquisa, codigo, tipoLog, acao, descricao)
                                    Application.DoEvents()
                                    Exit Sub
                                End If
                            End If


                            ' Only these two web types get a fiscal registration. Any other
                            ' non-office type ends after the contributor record is saved.
                            If dtContribuinteWeb.Rows(0)("tipo_contribuinte") = "InstituicaoFinanceira" Or dtContribuinteWeb.Rows(0)("tipo_contribuinte") = "Tomador" Then
                                Application.DoEvents()
                                Dim cpfcnpj As String = ""
                                Dim _codcida As String = ""
                                ' Gives the code of the matching street, creating one if needed
                                ' (see BuscarLogradouro below).
                                Dim logradouro = BuscarLogradouro(dtContribuinteWeb.Rows(0)("logradouro"))

                                ' _codcida becomes "S" when the contributor's city differs from
                                ' the value BuscarCidadePrefeitura returns; otherwise it stays "".
                                If Not dtContribuinteWeb.Rows(0)("cidade") = objAprovaContribuinte.BuscarCidadePrefeitura() Then
                                    _codcida = "S"
                                End If

                                ' The lookup prefers the grid's CNPJ and uses the CPF only when
                                ' the CNPJ cell is empty.
                                If Not cnpj = "" Then
                                    pesquisa = objAprovaContribuinte.BuscarCadastroFiscal(cnpj)
                                Else
                                    pesquisa = objAprovaContribuinte.BuscarCadastroFiscal(cpf)
                                End If

                                ' The null CNPJ is replaced in the DataTable row itself, so the
                                ' row later passed to Inserir/AtualizarCadastroFiscal also holds
                                ' "" rather than DBNull.
                                If IsDBNull(dtContribuinteWeb.Rows(0)("cnpj")) Then
                                    dtContribuinteWeb.Rows(0)("cnpj") = ""
                                End If

                                ' Prefers the web CNPJ. For example, an empty CNPJ with a CPF
                                ' present makes cpfcnpj the CPF. This value keys the service items
                                ' below.
                                If Not dtContribuinteWeb.Rows(0)("cnpj") = "" Then
                                    cpfcnpj = dtContribuinteWeb.Rows(0)("cnpj")
                                Else
                                    cpfcnpj = dtContribuinteWeb.Rows(0)("cpf")
                                End If

                                ' With an existing fiscal record, nothing is written unless the
                                ' operator answers Yes. On No, acao stays "", so the copying block
                                ' below is skipped.
                                If pesquisa > 0 Then
                                    If MsgBox("Já há um cadastro financeiro para o contribuinte, deseja atualizá-lo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                        'Atualizar cadastro fiscal
                                        Application.DoEvents()
                                        Dim resultadoFiscal As Integer = objAprovaContribuinte.AtualizarCadastroFiscal(pesquisa, codigo, cpfcnpj, logradouro, _codcida, dtContribuinteWeb.Rows(0))
                                        If resultadoFiscal > 0 Then
                                            acao = "ALTERAÇÃO"
                                        Else
                                            acao = "ERRO"
                                            descricao = descricao & " ERRO: não foi possível atualizar o cadastro fiscal"
                                        End If

                                        ' Existing CNAEs and service items are removed so the copy
                                        ' below does not duplicate them. This runs after the
                                        ' update whatever resultadoFiscal was.
                                        Call objAprovaContribuinte.DeletarCnaes(pesquisa)
                                        Call objAprovaContribuinte.DeletarItensServico(cpfcnpj)
                                    End If
                                Else
                                    'tem que fazer o cadastro fiscal
                                    Application.DoEvents()
                                    Dim objCadastroFiscal As New dbCadastro_Fiscal
                                    ' A new fiscal code is taken from dbCadastro_Fiscal's
                                    ' automatic numbering before inserting.
                                    pesquisa = objCadastroFiscal.codigoautomatico

                                    'GRAVAR cadastro financeiro
                                    Dim resultadoInserirFiscal As Integer = objAprovaContribuinte.InserirCadastroFiscal(pesquisa, codigo, cpfcnpj, logradouro, _codcida, dtContribuinteWeb.Rows(0))
                                    If resultadoInserirFiscal > 0 Then
                                        acao = "NOVO"
                                    Else
                                        acao = "ERRO"
                                        descricao = descricao & " ERRO: não foi possível gravar o cadastro fiscal"
                                    End If
                                End If

                                Application.DoEvents()
                                ' Child records are read by the web contributor code, not the
                                ' local code or the fiscal code.
                                Dim dtCnae As DataTable = objAprovaContribuinte.BuscarCnae(dtContribuinteWeb.Rows(0)("codigo"))
                                Dim dtServico As DataTable = objAprovaContribuinte.BuscarServico(dtContribuinteWeb.Rows(0)("codigo"))
                                Dim dtSocios As DataTable = objAprovaContribuinte.BuscarSocio(dtContribuinteWeb.Rows(0)("codigo"))
                                Dim codigoCadastroContribuinte As Integer
                                Dim objCadastroContribuinte As New dbContribuinte

                                ' acao is non-empty after an update the operator confirmed or
                                ' after an insert, including when either returned "ERRO", so the
                                ' child data is copied in all those cases.
                                If acao <> "" Then
                                For Each CNAE As DataRow In dtCnae.Rows
                                    Application.DoEvents()
                                    ' CNAE codes are left-padded with zeros to 7 characters, e.g.
                                    ' 123456 becomes "0123456". The same padded form is used to
                                    ' check the CNAE catalogue, and a code is added there only
                                    ' when BuscarCnaeFiscal returns 0.
                                    objAprovaContribuinte.InserirCnae(pesquisa, CNAE("codigo").ToString.PadLeft(7, "0"))

                                    Dim pesquisaCnaeFiscal As Integer = objAprovaContribuinte.BuscarCnaeFiscal(CNAE("codigo").ToString.PadLeft(7, "0"))
                                    If pesquisaCnaeFiscal = 0 Then
                                        objAprovaContribuinte.InserirCnaeFiscal(CNAE("codigo").ToString.PadLeft(7, "0"), CNAE("descricao"))
                                    End If
                                Next

                                For Each SERVICO As DataRow In dtServico.Rows
                                    Application.DoEvents()
                                    ' Service items are keyed by the CPF/CNPJ string, matching
                                    ' DeletarItensServico above.
                                    objAprovaContribuinte.InserirItensServico(cpfcnpj, SERVICO("subitem"))
                                Next

                                'For do sócio
                                For Each SOCIO As DataRow In dtSocios.Rows
                                    Application.DoEvents()
                                    ' Partners are looked up locally by document. On an update,
                                    ' the link between the fiscal record and this partner is
                                    ' deleted before it is re-inserted below, even when the lookup
                                    ' returned 0.
                                    Dim pesquisaSocio As Integer = objAprovaContribuinte.BuscarContribuinte(SOCIO.Item("cpfcnpj"))
                                    If acao = "ALTERAÇÃO" Then
                                        objAprovaContribuinte.DeletarSocios(pesquisa, pesquisaSocio)
                                    End If
                                    If pesquisaSocio = 0 Then
                                        ' A document of up to 11 characters is treated as a CPF, a
                                        ' longer one as a CNPJ (e.g. 11 digits gives cpf, 14 gives
                                        ' cnpj). This reuses the cpf and cnpj locals, which are
                                        ' not read again after the loop.
                                        If SOCIO.Item("cpfcnpj").ToString.Length <= 11 Then
                                            cpf = SOCIO.Item("cpfcnpj")
                                            cnpj = ""
                                        Else
                                            cpf = ""
                                            cnpj = SOCIO.Item("cpfcnpj")
                                        End If
                                        codigoCadastroContribuinte = objCadastroContribuinte.codigoautomatico
                                        ' An unknown partner is first created as a local
                                        ' contributor with the next automatic code. The value
                                        ' InserirContribuinte returns becomes the partner code
                                        ' that gets linked.
                                        pesquisaSocio = objAprovaContribuinte.InserirContribuinte(codigoCadastroContribuinte, cpf, cnpj, SOCIO)
                                    End If
                                    ' Links the partner to the fiscal record with the fixed value
                                    ' 3 and the current year.
                                    Call objAprovaContribuinte.InserirSocio(3, pesquisa, pesquisaSocio, Date.Now.Year)
                                Next
                                End If

                            End If
                        End If
                        ' Office approvals were already logged inside their own branch, so only
                        ' other types are logged here.
                        If Not dtContribuinteWeb.Rows(0).Item("tipo_contribuinte") = "Escritorio" Then
                            Call objContribuinteLog.InserirLog(Date.Now, WkCodUsuario, pesquisa, codigo, tipoLog, acao, descricao)
                        End If
                        Application.DoEvents()
                        MsgBox("Contribuinte aprovado/atualizado com sucesso!", MsgBoxStyle.Information)
                        ' The email is sent after the success message, with aprovado True on every
                        ' route that reaches this point.
                        Call ContribuinteEmail(email, aprovado, nome, contarcpfcnpj)
                        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)

                    ElseIf e.ColumnIndex = 9 Then

                        If internet = False Then
                            Application.DoEvents()
                            MsgBox("Não é possível recusar o contribuinte selecionado, verifique sua conexão com a internet!")
                            Exit Sub
                        End If

                        ' InputBox returns "" when cancelled, so cancelling counts as a missing
                        ' observation and refuses nothing.
                        Dim observacao As String = InputBox("Observação de recusa do contribuinte selecionado:", "Observação")
                        observacao = Trim(observacao)

                        If observacao = "" Then
                            Application.DoEvents()
                            MsgBox("Observação obrigatória")
                        Else
                            Dim aprovado As Boolean = False
                            ' The refusal email is sent before the web record is marked refused
                            ' and the grid reloaded.
                            Call ContribuinteEmail(email, aprovado, nome, contarcpfcnpj)
                            objAprovaContribuinte.AlterarWebContribuinteRecusado(codigoContribuinte, observacao)
                            objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)
                            Application.DoEvents()
                            MsgBox("Contribuinte recusado com sucesso!")
                        End If
                    End If 'IF do botão aprovar/recusar
                End If 'IF verificar se linha foi selecionada
            End If
        Catch ex As Exception
            ' False keeps CloseForm from throwing when no splash is open, which is the case for
            ' most failures outside printing.
            SplashScreenManager.CloseForm(False)
            ' Mid starts at position 1 and keeps at most 255 characters of the message for the
            ' log.
            descricao = Mid("ERRO: " & ex.Message, 1, 255)
            objContribuinteLog.InserirLog(Date.Now, WkCodUsuario, pesquisa, codigo, tipoLog, acao, descricao)
            MsgBox("Não foi possível concluir a operação: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the recipient, result, name and CPF/CNPJ count to FrmContribuinteEmail's default
    ''' instance through its fields, then opens it modally. The caller waits until that form closes,
    ''' so these values must be set before ShowDialog.
    ''' </summary>
    Sub ContribuinteEmail(destinatario As String, aprovado As Boolean, nome As String, contarcpfcnpj As Integer)
        FrmContribuinteEmail.destinatario = destinatario
        FrmContribuinteEmail.aprovado = aprovado
        FrmContribuinteEmail.nome = nome
        FrmContribuinteEmail.contarcpfcnpj = contarcpfcnpj
        FrmContribuinteEmail.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reloads the grid on every tick with the current filter, so new web submissions and status
    ''' changes appear without operator action.
    ''' </summary>
    Private Sub timerGrid_Tick(sender As System.Object, e As System.EventArgs) Handles timerGrid.Tick
        Dim situacao As String = ""
        If RaAguardando.Checked = True Then
            situacao = "aguardando"
        End If

        If RaAprovados.Checked = True Then
            situacao = "aprovado"
        End If

        If RaRecusados.Checked = True Then
            situacao = "recusado"
        End If
        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)
    End Sub

    ''' <summary>
    ''' Like the other two option handlers, it rechecks all three options rather than assuming this
    ''' one, so the reload always uses whichever option is checked now.
    ''' </summary>
    Private Sub RaAguardando_Click(sender As Object, e As System.EventArgs) Handles RaAguardando.Click
        Dim situacao As String = ""

        If RaAguardando.Checked = True Then
            situacao = "aguardando"
        End If

        If RaAprovados.Checked = True Then
            situacao = "aprovado"
        End If

        If RaRecusados.Checked = True Then
            situacao = "recusado"
        End If
        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)
    End Sub

    Private Sub RaAprovados_Click(sender As Object, e As System.EventArgs) Handles RaAprovados.Click
        Dim situacao As String = ""

        If RaAguardando.Checked = True Then
            situacao = "aguardando"
        End If

        If RaAprovados.Checked = True Then
            situacao = "aprovado"
        End If

        If RaRecusados.Checked = True Then
            situacao = "recusado"
        End If
        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)
    End Sub

    Private Sub RaRecusados_Click(sender As Object, e As System.EventArgs) Handles RaRecusados.Click
        Dim situacao As String = ""

        If RaAguardando.Checked = True Then
            situacao = "aguardando"
        End If

        If RaAprovados.Checked = True Then
            situacao = "aprovado"
        End If

        If RaRecusados.Checked = True Then
            situacao = "recusado"
        End If
        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)
    End Sub

    ''' <summary>
    ''' Opens a new, non-modal permissions window on each click.
    ''' </summary>
    Private Sub btnPermissaoUsuario_Click(sender As System.Object, e As System.EventArgs) Handles btnPermissaoUsuario.Click
        Dim permissaoUsuario As New FrmWeb_PermissaoUsuario

        permissaoUsuario.Show()
    End Sub

    ''' <summary>
    ''' Returns the code of the street with this name, creating one when none is found. For example,
    ''' "rua a" not found is saved as "RUA A" under the next automatic code, and that code is
    ''' returned.
    ''' </summary>
    Function BuscarLogradouro(logradouro As String)

        Dim objLogradouro As New dbLogradouro
        ' A result of 0 means the street does not exist yet.
        Dim pesquisa = objAprovaContribuinte.BuscarLogradouro(logradouro)
        Dim codigo As Integer = 0

        If pesquisa = 0 Then
            pesquisa = objLogradouro.codigoautomatico
            Call objLogradouro.Gravar(pesquisa, "", logradouro.ToUpper, "", "")
        End If

        Return pesquisa

    End Function

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btnAtualizar.Click
        ' The button stays disabled while the grid reloads, which blocks repeated clicks during
        ' the reload.
        btnAtualizar.Enabled = False

        Dim situacao As String = ""

        If RaAguardando.Checked = True Then
            situacao = "aguardando"
        End If

        If RaAprovados.Checked = True Then
            situacao = "aprovado"
        End If

        If RaRecusados.Checked = True Then
            situacao = "recusado"
        End If

        objAprovaContribuinte.AlimentaGrid(DtGrid, situacao)

        btnAtualizar.Enabled = True
    End Sub
End Class
