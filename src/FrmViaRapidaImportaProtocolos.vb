' Fetches protocols from an external API for a chosen date range, saves them and shows them in a
' grid, then lets the user act on each row. The search button checks that an API configuration
' exists, retrieves the protocol list, stores it and fills the grid. A click on one of the first
' three grid columns opens the protocol details, incorporates its company, fiscal record and
' partners into local tables, or opens the analysis form. Every row action reads the protocol
' number from grid column 3. Analysis is allowed only after incorporation has set the protocol's
' incorporation date, and it is refused once an analysis date exists.
Imports RestSharp
Imports System.Security.Cryptography.X509Certificates

Public Class FrmViaRapidaImportaProtocolos
    ''' <summary>
    ''' Data-access and helper objects are created once per form instance and shared by the search
    ''' handler and the grid-click handler.
    ''' </summary>
    Protected objViaRapidaImportaProtocolos As New dbViaRapidaImportaProtocolos
    Protected objViaRapidaApi As New dbViaRapidaApi
    Protected objContribuinte As New dbContribuinte
    Protected objUtils As New Utils
    Protected objCadastroFiscal As New dbCadastro_Fiscal
    Protected objViaRapidaProtocoloDetalhes As New dbViaRapidaProtocoloDetalhes
    ''' <summary>
    ''' Runs the whole search: configuration check, API fetch, loading stored protocols, saving, and
    ''' filling the grid, in that order. It stops at the first failure and shows a message.
    ''' </summary>
    Private Sub btnPesquisar_Click(sender As Object, e As EventArgs) Handles btnPesquisar.Click
        'Verifica se a configuração da API está definida
        Dim objConfig As dbViaRapidaApiMap.ViaRapidaConfig
        ' A missing configuration ends the search before any API call or database write.
        objConfig = objViaRapidaApi.CarregarConfiguracao
        If IsNothing(objConfig) Then
            MsgBox("Configuração da API não encontrada!", vbExclamation + vbOKOnly)
            Exit Sub
        End If

        ' Converting to short-date text and back drops the time of day, so only whole calendar
        ' days are passed as the range.
        Dim DataInicial As Date = Me.dtpDataInicial.Value.ToShortDateString
        Dim DataFinal As Date = Me.dtpDataFinal.Value.ToShortDateString
        Dim ListaRetorno As List(Of Object)
        ListaRetorno = objViaRapidaImportaProtocolos.ImportaListaProtocolosDetalhados(DataInicial, DataFinal)

        ' The returned list can mix plain strings, which are messages, with DadosRetorno objects.
        ' These two flags decide which branch below runs.
        Dim ListaRetornoString As Boolean = ListaRetorno.Any(Function(item) TypeOf item Is String)
        Dim ListaRetornoObj As Boolean = ListaRetorno.Any(Function(item) TypeOf item Is dbViaRapidaApiMap.DadosRetorno)
        Dim ListaRetornoGrid As List(Of dbViaRapidaApiMap.DadosRetornoGrid)

        Dim Retorno As Integer

        ' When messages came back, stored protocols for the range may still exist. For example,
        ' one error string and no objects passes an empty list to CarregarProtocolos. If that also
        ' yields nothing, the messages are shown and the search ends; otherwise the object branch
        ' is forced to run.
        If ListaRetornoString Then
            Dim listCarregarProtocolos As List(Of dbViaRapidaApiMap.DadosRetorno)
            listCarregarProtocolos = objViaRapidaImportaProtocolos.CarregarProtocolos(DataInicial, DataFinal, ListaRetorno.OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList())

            If listCarregarProtocolos.Count = 0 Then

                ' Convertendo a lista de objetos para uma lista de strings
                Dim mensagens As String = String.Join(vbCrLf, ListaRetorno)

                ' Exibindo a mensagem de erro
                MsgBox(mensagens, vbCritical + vbOKOnly)
                Exit Sub
            Else
                ListaRetornoObj = True
            End If
        End If

        ' Processo listaDadosRetorno
        If ListaRetornoObj Then
            Dim listCarregarProtocolos As List(Of dbViaRapidaApiMap.DadosRetorno)
            ' The protocol list is loaded again here, so this branch works whether it was reached
            ' directly or forced by the message branch above.
            listCarregarProtocolos = objViaRapidaImportaProtocolos.CarregarProtocolos(DataInicial, DataFinal, ListaRetorno.OfType(Of dbViaRapidaApiMap.DadosRetorno)().ToList())
            ListaRetornoGrid = objViaRapidaImportaProtocolos.MontarListaGrid(listCarregarProtocolos)
            Retorno = objViaRapidaImportaProtocolos.SalvarListaProtocolos(listCarregarProtocolos)

            ' Any result below 1 counts as a failed save. The grid is filled only after a
            ' successful save.
            If Retorno < 1 Then
                MsgBox("Erro ao salvar protocolos!", vbCritical + vbOKOnly)
                Exit Sub
            End If


            objViaRapidaImportaProtocolos.AlimentaGrid(GridControlProtocolo, GridViewProtocolo, ListaRetornoGrid)

        End If

    End Sub

    Private Sub GridViewProtocolo_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles GridViewProtocolo.RowCellClick
        ' The clicked column's absolute index selects the action: 0 shows details, 1 incorporates,
        ' and 2 starts the analysis. Clicks on other columns do nothing.
        If e.Column.AbsoluteIndex = 0 Then

            'Carregando detalhes do protocolo
            Dim strProtocolo As String = Me.GridViewProtocolo.GetRowCellValue(e.RowHandle, Me.GridViewProtocolo.Columns(3)).ToString()
            Dim objDadosProtocolo As dbViaRapidaApiMap.DadosRetorno
            objDadosProtocolo = objViaRapidaImportaProtocolos.CarregarProtocolo(strProtocolo)
            Dim objfrm As New FrmViaRapidaProtocoloDetalhes
            objfrm.DadosProtocolo = objDadosProtocolo
            objfrm.ShowDialog()
        ElseIf e.Column.AbsoluteIndex = 1 Then
            'Carregando detalhes do protocolo
            Dim strProtocolo As String = Me.GridViewProtocolo.GetRowCellValue(e.RowHandle, Me.GridViewProtocolo.Columns(3)).ToString()
            Dim objDadosProtocolo As dbViaRapidaApiMap.DadosRetorno
            Dim objDadosProtocoloMap As dbViaRapidaApiMap.ViaRapidaProt
            objDadosProtocolo = objViaRapidaImportaProtocolos.CarregarProtocolo(strProtocolo)
            ' The stored record for the protocol, looked up by its protocoloRedesim number,
            ' carries the incorporation and analysis dates. If this returns Nothing, the protocol
            ' is treated as not incorporated.
            objDadosProtocoloMap = objViaRapidaImportaProtocolos.CarregarProtocoloMap(objDadosProtocolo.solicitacao.protocoloRedesim)

            Dim boolProtocoloIncorporado As Boolean = False

            If Not IsNothing(objDadosProtocoloMap) Then
                ' An unset Date holds 1 January of year 1. Its short-date text is 01/01/0001 in
                ' both day/month and month/day cultures, so a match here means the protocol was
                ' never incorporated.
                If objDadosProtocoloMap.data_incorporacao.ToShortDateString = "01/01/0001" Then
                    boolProtocoloIncorporado = False
                Else
                    boolProtocoloIncorporado = True
                End If
            End If

            If boolProtocoloIncorporado = True Then
                MsgBox("Protocolo já incorporado ao sistema!", vbExclamation + vbOKOnly)
                Exit Sub
            Else
                ' Perguntar se deseja continuar
                Dim mensagem As String = "Protocolo será incorporado no sistema, Deseja continuar?"
                Dim resposta As MsgBoxResult = MsgBox(mensagem, vbYesNo + vbQuestion)
                If resposta = vbNo Then Exit Sub
            End If

            ' Verificando se existe dados do contribuinte para incorporar
            If IsNothing(objDadosProtocolo.dadosEmpresa) Then Exit Sub


            Dim cnpj As dbViaRapidaApiMap.DadosEmpresa
            Dim contribuintes As dbViaRapidaApiMap.Contribuinte
            Dim cadastroFiscal As dbViaRapidaApiMap.CadastroFiscal
            Dim listContribuintesSocio As List(Of dbViaRapidaApiMap.Contribuinte)

            cnpj = objDadosProtocolo.dadosEmpresa
            ' The contributor, fiscal record and partner list are all built from the same protocol
            ' before any database write.
            contribuintes = objViaRapidaImportaProtocolos.CarregaObjContribuinte(objDadosProtocolo)
            cadastroFiscal = objViaRapidaImportaProtocolos.CarregaObjCadastroFiscal(objDadosProtocolo)
            listContribuintesSocio = objViaRapidaImportaProtocolos.CarregaListaSocios(objDadosProtocolo)

            ' A missing CNPJ also ends the handler silently. Any CNPJ present must pass validation
            ' before any record is written.
            If IsNothing(cnpj.cnpj) Then Exit Sub
            If objUtils.ValidaCNPJ(cnpj.cnpj) = False Then
                MsgBox("CNPJ inválido!", vbCritical + vbOKOnly)
                Exit Sub
            End If

            ' Result code for each step that follows: -1 means error, a positive value means
            ' success, and 0 lets later steps be skipped. It ends with the generic failure
            ' message.
            Dim retorno As Integer = 0

            ' Verificando se contribuinte já existe
            If objContribuinte.ContaCPFCNPJ("CNPJ", cnpj.cnpj) > 0 Then
                Dim mensagem As String = "Registro existente no cadastro de contribuintes, Deseja atualizar?"
                Dim resposta As MsgBoxResult = MsgBox(mensagem, vbYesNo + vbQuestion)
                If resposta = vbNo Then Exit Sub

                ' An existing contributor keeps its stored code, found by CNPJ, so the update
                ' targets that record. A new contributor instead gets the next automatic code.
                contribuintes.codigo = objViaRapidaImportaProtocolos.ObterCodigoContribuinteCNPJ(contribuintes.cnpj)
                retorno = objViaRapidaImportaProtocolos.AtualizarContribuinte(contribuintes)

            Else
                'Inserindo novo contribuinte com dados da API
                contribuintes.codigo = objContribuinte.codigoautomatico
                retorno = objViaRapidaImportaProtocolos.GravarContribuinte(contribuintes)
            End If

            If retorno = -1 Then
                MsgBox("Erro ao incorporar contribuinte!", vbCritical + vbOKOnly)
                Exit Sub
            End If


            ' Verificando se cadastro fiscal já existe
            If retorno > 0 Then

                If objCadastroFiscal.VerificaChaveContribuinte(contribuintes.codigo) > 0 Then
                    Dim mensagem As String = "Registro existente no cadastro fiscal, Deseja atualizar?"
                    Dim resposta As MsgBoxResult = MsgBox(mensagem, vbYesNo + vbQuestion)
                    If resposta = vbNo Then Exit Sub

                    ' An existing fiscal record is found by both the contributor code and the
                    ' CNPJ. That stored code is then used by CarregaObjSocio when linking
                    ' partners.
                    cadastroFiscal.cadastro = objViaRapidaImportaProtocolos.ObterCodigoCadastroFiscalCNPJ(contribuintes.codigo, contribuintes.cnpj)

                    retorno = objViaRapidaImportaProtocolos.AtualizarCadastroFiscal(cadastroFiscal)
                Else
                    cadastroFiscal.cadastro = objCadastroFiscal.codigoautomatico
                    ' A new fiscal record is linked to the contributor code set above, whether
                    ' that code was looked up or newly generated.
                    cadastroFiscal.contribuinte = contribuintes.codigo
                    retorno = objViaRapidaImportaProtocolos.GravarCadastroFiscal(cadastroFiscal)
                End If

                If retorno = -1 Then
                    MsgBox("Erro ao incorporar cadastro fiscal!", vbCritical + vbOKOnly)
                    Exit Sub
                End If

            End If

            ' +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ' Incorporando socios
            If retorno > 0 Then
                ' retorno is overwritten by every partner step. The loop stops at the first step
                ' that does not return a positive value, so the check after the loop sees it.
                For Each socio In listContribuintesSocio
                    ' Each partner is matched in the contributor table by CNPJ, the same way as
                    ' the company. If the user answers No, the whole handler ends. Records already
                    ' written stay saved, and the protocol is not marked as incorporated.
                    If objContribuinte.ContaCPFCNPJ("CNPJ", socio.cnpj) > 0 Then
                        Dim mensagem As String = "Registro de sócio existente no cadastro de contribuintes, Deseja atualizar?"
                        Dim resposta As MsgBoxResult = MsgBox(mensagem, vbYesNo + vbQuestion)
                        If resposta = vbNo Then Exit Sub

                        socio.codigo = objViaRapidaImportaProtocolos.ObterCodigoContribuinteCNPJ(socio.cnpj)
                        retorno = objViaRapidaImportaProtocolos.AtualizarContribuinte(socio)

                        'Vinculando sócio ao cadastro fiscal
                        If retorno > 0 Then
                            Dim objSocio As dbViaRapidaApiMap.SocioCadastro
                            objSocio = objViaRapidaImportaProtocolos.CarregaObjSocio(cadastroFiscal.cadastro, socio.codigo)
                            ' A link between partner and fiscal record is written only when none
                            ' exists. When the link already exists, retorno keeps the positive
                            ' update result and the loop goes on.
                            If objViaRapidaImportaProtocolos.ContarSocio(objSocio) = 0 Then
                                retorno = objViaRapidaImportaProtocolos.GravarSocio(objSocio)
                            End If

                        End If
                    Else
                        socio.codigo = objContribuinte.codigoautomatico
                        retorno = objViaRapidaImportaProtocolos.GravarContribuinte(socio)
                        If retorno > 0 Then
                            Dim objSocio As dbViaRapidaApiMap.SocioCadastro
                            objSocio = objViaRapidaImportaProtocolos.CarregaObjSocio(cadastroFiscal.cadastro, socio.codigo)
                            If objViaRapidaImportaProtocolos.ContarSocio(objSocio) = 0 Then
                                retorno = objViaRapidaImportaProtocolos.GravarSocio(objSocio)
                            End If
                        End If
                    End If
                    If retorno <= 0 Then Exit For
                Next
            End If

            ' Retornos de erros e salvamentos
            If retorno = -1 Then
                MsgBox("Erro ao incorporar sócios!", vbCritical + vbOKOnly)
                Exit Sub
            End If

            'Atualiza incorporação do protocolo incorporado
            If retorno > 0 Then
                retorno = objViaRapidaImportaProtocolos.AtualizarIncorporacaoProtocolo(objDadosProtocolo.solicitacao.protocoloRedesim)
            End If

            ' A result of 0 from any step reaches this point and shows the generic failure
            ' message.
            If retorno > 0 Then
                MsgBox("Protocolo incorporado com sucesso!", vbInformation + vbOKOnly)
            Else
                MsgBox("Erro ao incorporar protocolo!", vbCritical + vbOKOnly)
            End If

        ElseIf e.Column.AbsoluteIndex = 2 Then

            ' Carregando protocolo do grid
            Dim strProtocolo As String = Me.GridViewProtocolo.GetRowCellValue(e.RowHandle, Me.GridViewProtocolo.Columns(3)).ToString()
            Dim objDadosProtocolo As dbViaRapidaApiMap.DadosRetorno
            Dim objDadosProtocoloMap As dbViaRapidaApiMap.ViaRapidaProt
            objDadosProtocolo = objViaRapidaImportaProtocolos.CarregarProtocolo(strProtocolo)
            objDadosProtocoloMap = objViaRapidaImportaProtocolos.CarregarProtocoloMap(objDadosProtocolo.solicitacao.protocoloRedesim)

            Dim boolProtocoloIncorporado As Boolean = False
            Dim boolProtocoloJaAnalisado As Boolean = False

            ' Both dates use the same unset-date test. When no stored record exists, both flags
            ' stay False, so the user is told to incorporate first.
            If Not IsNothing(objDadosProtocoloMap) Then
                If objDadosProtocoloMap.data_incorporacao.ToShortDateString = "01/01/0001" Then
                    boolProtocoloIncorporado = False
                Else
                    boolProtocoloIncorporado = True
                End If

                If objDadosProtocoloMap.data_analise.ToShortDateString = "01/01/0001" Then
                    boolProtocoloJaAnalisado = False
                Else
                    boolProtocoloJaAnalisado = True
                End If
            End If

            If boolProtocoloIncorporado = False Then
                MsgBox("É necessário realizar a incorporação do protocolo antes de realizar a análise!", vbExclamation + vbOKOnly)
                Exit Sub
            End If

            If boolProtocoloJaAnalisado = True Then
                MsgBox("Análise do protocolo já enviada!", vbExclamation + vbOKOnly)
                Exit Sub
            End If

            ' The analysis form gets the protocol loaded from the API data. Any analysis date is
            ' expected to be recorded there and not in this handler.
            Dim objViaRapidaAnaliseProtocolos As New FrmViaRapidaAnaliseProtocolos

            objViaRapidaAnaliseProtocolos.DadosProtocolo = objDadosProtocolo
            objViaRapidaAnaliseProtocolos.ShowDialog()

        End If

    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click

    End Sub

    Private Sub GridControlProtocolo_Click(sender As Object, e As EventArgs) Handles GridControlProtocolo.Click

    End Sub

End Class
