' Shows one Via Rápida protocol returned by the API in read-only fields and grids. The caller sets
' DadosProtocolo before showing the form. On Load, CarregarCampos copies each present section
' (request, company, establishment, legal representative, accountant) into text boxes and then
' calls AlimentaGrids, which hands each list to the objViaRapidaProtocoloDetalhes helpers for
' binding. Before binding, several loops rewrite item fields, turning "True"/"False" flags into
' "Sim"/"Não" and attaching a details image. Clicking column 0 of the sócios grid opens
' FrmViaRapidaSocioDetalhes for the sócio whose CPF matches that row.
Partial Public Class FrmViaRapidaProtocoloDetalhes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set to a non-Nothing protocol before the form loads. Both Load and the sócio click
    ''' handler read it through the backing field _DadosProtocolo.
    ''' </summary>
    Public Property DadosProtocolo As dbViaRapidaApiMap.DadosRetorno

    ''' <summary>
    ''' Runs once, before the form is first displayed, so DadosProtocolo must already be assigned by
    ''' then.
    ''' </summary>
    Private Sub FrmViaRapidaProtocoloDetalhes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CarregarCampos(_DadosProtocolo)
    End Sub

    ''' <summary>
    ''' Each section is guarded by its own IsNothing check, so an absent section leaves its text
    ''' boxes at their designer values. The grids are filled last, through AlimentaGrids.
    ''' </summary>
    Private Sub CarregarCampos(protocolo As dbViaRapidaApiMap.DadosRetorno)

        ' Solicitação
        If Not IsNothing(protocolo.solicitacao) Then

            Dim solicitacaoRetorno = protocolo.solicitacao

            txtSolicitacaoProtocolo.Text = solicitacaoRetorno.protocoloRedesim
            txtSolicitacaoCNPJ.Text = solicitacaoRetorno.cnpj
            txtSolicitacaoNumInscricao.Text = solicitacaoRetorno.nrInscricao
            ' Only the exact string "0" shows "Não"; every other value, Nothing included, shows
            ' "Sim".
            txtSolicitacaoFgBaixa.Text = IIf(solicitacaoRetorno.fgBaixa = "0", "Não", "Sim")

            ' Verifica se retornou a inscrição da empresa, senão traz a inscrição do cnpj
            If IsNothing(solicitacaoRetorno.nrInscricao) Or solicitacaoRetorno.nrInscricao = "" Then
                ' Fallback for a missing company inscription: it runs only when nrInscricao is
                ' Nothing or empty and a CNPJ exists. VB string comparison treats Nothing as equal
                ' to "", so the non-short-circuit Or and And do not throw on Nothing here.
                If Not IsNothing(solicitacaoRetorno.cnpj) And solicitacaoRetorno.cnpj <> "" Then
                    ' Overwrites the empty value written a few lines above with the inscription
                    ' looked up by CNPJ. This assignment must stay after that one.
                    txtSolicitacaoNumInscricao.Text = objViaRapidaImportaProtocolos.ObterInscricaoCadastroFiscal(solicitacaoRetorno.cnpj)
                End If
            End If

        End If

        ' Dados da empresa
        If Not IsNothing(protocolo.dadosEmpresa) Then

            Dim dadosEmpresaRetorno = protocolo.dadosEmpresa

            txtEmpresaNome.Text = dadosEmpresaRetorno.nomeEmpresarial
            txtEmpresaNomeFantasia.Text = dadosEmpresaRetorno.nomeFantasia
            txtEmpresaCNPJ.Text = dadosEmpresaRetorno.cnpj
            txtEmpresaNumRegistro.Text = dadosEmpresaRetorno.numeroRegistro
            ' DateTime.Parse uses the current culture and throws on Nothing or unparseable text.
            ' For example, "2021-03-05T14:07:00" becomes "05/03/2021 14:07:00", with HH on the
            ' 24-hour clock.
            txtEmpresaDataSolicitacao.Text = DateTime.Parse(dadosEmpresaRetorno.dataSolicitacao).ToString("dd/MM/yyyy HH:mm:ss")
            txtEmpresaOrgaoRegistro.Text = dadosEmpresaRetorno.orgaoRegistro
            txtEmpresaDataInicioOper.Text = DateTime.Parse(dadosEmpresaRetorno.dataInicioOperacao).ToString("dd/MM/yyyy HH:mm:ss")
            txtEmpresaDataCriacao.Text = DateTime.Parse(dadosEmpresaRetorno.dataCriacao).ToString("dd/MM/yyyy HH:mm:ss")
            txtEmpresaEnquadramento.Text = dadosEmpresaRetorno.enquadramento
            txtEmpresaNaturezaJuridica.Text = dadosEmpresaRetorno.naturezaJuridica
            ' Only the exact string "True" shows "Sim"; anything else, including "true" or
            ' Nothing, shows "Não".
            txtEmpresaMatriz.Text = IIf(dadosEmpresaRetorno.matriz = "True", "Sim", "Não")
            txtEmpresaCapitalSocial.Text = dadosEmpresaRetorno.capitalSocial
            ' The default is the reverse of matriz: only the exact "False" shows "Não", and any
            ' other value shows "Sim".
            txtEmpresaTeraEstab.Text = IIf(dadosEmpresaRetorno.empresaTeraEstabelecimento = "False", "Não", "Sim")
            txtEmpresaObjetoSocial.Text = dadosEmpresaRetorno.objetoSocial
            ' Compared with lowercase "false". Under the default binary comparison "False" does
            ' not match, so it would show "Sim".
            txtEmpresaMei.Text = IIf(dadosEmpresaRetorno.opcaoSimei = "false", "Não", "Sim")
            txtEmpresaSimples.Text = IIf(dadosEmpresaRetorno.opcaoSimplesNacional = "false", "Não", "Sim")

        End If

        ' Dados do estabelecimento
        If Not IsNothing(protocolo.dadosEstabelecimento) Then

            Dim dadosEstabelecimentoRetorno = protocolo.dadosEstabelecimento

            txtTelefone.Text = dadosEstabelecimentoRetorno.telefone
            txtFax.Text = dadosEstabelecimentoRetorno.fax
            txtEmail.Text = dadosEstabelecimentoRetorno.email
            txtAreaEstabelecimento.Text = dadosEstabelecimentoRetorno.areaEstabelecimento
            txtAreaTerreno.Text = dadosEstabelecimentoRetorno.areaTerreno
            txtAreaImovel.Text = dadosEstabelecimentoRetorno.areaImovel
            txtCumprimentoTestada.Text = dadosEstabelecimentoRetorno.cumprimentoTestada
            txtNumeroFuncionarios.Text = dadosEstabelecimentoRetorno.numeroFuncionarios
            txtTipoUnidade.Text = dadosEstabelecimentoRetorno.tipodeUnidade

            ' Endereço Principal
            If objViaRapidaProtocoloDetalhes.TemItensValidos(dadosEstabelecimentoRetorno.enderecos) Then

                Dim enderecoRetorno = dadosEstabelecimentoRetorno.enderecos.Item(0)

                txtTipoLogradouro.Text = enderecoRetorno.tipoLogradouro.dsTipoLogradouro
                txtLogradouro.Text = enderecoRetorno.logradouro
                txtNumero.Text = enderecoRetorno.numero
                ' Splits an eight-digit CEP into the usual 5+3 form, so "01310100" becomes
                ' "01310-100". Mid returns "" when the start is past the end, so "123" becomes
                ' "123-".
                txtCEP.Text = Mid(enderecoRetorno.cep, 1, 5) & "-" & Mid(enderecoRetorno.cep, 6, 3)
                txtBairro.Text = enderecoRetorno.bairro
                ' Joins the municipality description with the state, for example "Curitiba - PR".
                txtMunicipio.Text = enderecoRetorno.municipio.dsMunicipio & " - " & enderecoRetorno.estado

            End If

            ' Endereço de Correspondência
            If objViaRapidaProtocoloDetalhes.TemItensValidos(dadosEstabelecimentoRetorno.enderecosCorrespondencia) Then

                ' As with the main address, only the first correspondence address is displayed.
                Dim enderecoCorreRetorno = dadosEstabelecimentoRetorno.enderecosCorrespondencia.Item(0)

                txtTipoLogradouroCorre.Text = enderecoCorreRetorno.tipoLogradouro.dsTipoLogradouro
                txtLogradouroCorre.Text = enderecoCorreRetorno.logradouro
                txtNumeroCorre.Text = enderecoCorreRetorno.numero
                txtCEPCorre.Text = Mid(enderecoCorreRetorno.cep, 1, 5) & "-" & Mid(enderecoCorreRetorno.cep, 6, 3)
                txtBairroCorre.Text = enderecoCorreRetorno.bairro
                txtMunicipioCorre.Text = enderecoCorreRetorno.municipio.dsMunicipio & " - " & enderecoCorreRetorno.estado

            End If

        End If

        ' Dados do representante legal
        If Not IsNothing(protocolo.representanteIM) Then

            Dim representanteRetorno = protocolo.representanteIM

            txtNomeRep.Text = representanteRetorno.nome
            txtCPFRep.Text = representanteRetorno.cpf
            txtNomePreRep.Text = representanteRetorno.nomePreposto
            txtCPFPreRep.Text = representanteRetorno.cpfPreposto
            txtQualificacaoRep.Text = representanteRetorno.qualificacao
            txtTel1Rep.Text = representanteRetorno.telefone1
            txtTel2Rep.Text = representanteRetorno.telefone2
            txtFaxRep.Text = representanteRetorno.fax
            txtEmailRep.Text = representanteRetorno.email

        End If

        ' Dados do contador
        If Not IsNothing(protocolo.contador) Then

            Dim contadorRetorno = protocolo.contador

            txtNomeContador.Text = contadorRetorno.nome
            txtCPFCNPJContador.Text = contadorRetorno.cpfCnpj
            txtTelefoneContador.Text = contadorRetorno.telefone1
            txtFaxContador.Text = contadorRetorno.fax
            txtEmailContador.Text = contadorRetorno.email
            txtUFCRCContador.Text = contadorRetorno.ufCrc
            txtNumeroCRCContador.Text = contadorRetorno.numeroCrc

            ' Verifica se tem endereço
            If Not IsNothing(contadorRetorno.endereco) Then

                ' This is the same object as contadorRetorno.endereco, reached from the protocol
                ' root.
                Dim enderecoContaRetorno = protocolo.contador.endereco

                txtTipoLogradouroContador.Text = enderecoContaRetorno.tipoLogradouro.dsTipoLogradouro
                txtLogradouroContador.Text = enderecoContaRetorno.logradouro
                txtNumeroContador.Text = enderecoContaRetorno.numero
                txtCEPContador.Text = Mid(enderecoContaRetorno.cep, 1, 5) & "-" & Mid(enderecoContaRetorno.cep, 6, 3)
                txtBairroContador.Text = enderecoContaRetorno.bairro
                txtMunicipioContador.Text = enderecoContaRetorno.municipio.dsMunicipio & " - " & enderecoContaRetorno.estado

            End If

        End If

        ' Called after the text boxes are filled. The grid step is independent of them, and only
        ' the sócio click handler depends on DadosProtocolo afterwards.
        AlimentaGrids(protocolo)

    End Sub

    ''' <summary>
    ''' Each grid is bound only when its list passes TemItensValidos; otherwise that grid stays
    ''' unbound. The loops change fields on the list items themselves, so the caller's
    ''' DadosProtocolo sees the converted "Sim"/"Não" values too. Running this twice is harmless,
    ''' because already-converted values match neither "True" nor "False".
    ''' </summary>
    Public Sub AlimentaGrids(protocolo As dbViaRapidaApiMap.DadosRetorno)

        ' Grid da Situação da Inscrição
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.situacoesInscricao) Then
            For Each situacao In protocolo.situacoesInscricao
                ' Gives each row the "pesquisar" image from the project resources, so the grid has
                ' an image value to show for every situation.
                situacao.img_detalhes = My.Resources.pesquisar
            Next
            objViaRapidaProtocoloDetalhes.AlimentaGridSituacoesInscricao(GridControlSituacoesInscricao, GridViewSituacoesInscricao, protocolo.situacoesInscricao)
        End If

        ' Grid de Eventos
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.eventos) Then
            objViaRapidaProtocoloDetalhes.AlimentaGridEventos(GridControlEventos, GridViewEventos, protocolo.eventos)
        End If

        ' Every grid from here to the matching End If reads dadosEstabelecimento. They sit inside
        ' this guard even though the indentation does not show it, and an absent establishment
        ' skips all of them.
        If Not IsNothing(protocolo.dadosEstabelecimento) Then

        ' Grid de Inscrições (Dados do Estabelecimento)
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.inscricoes) Then
            For Each inscricao In protocolo.dadosEstabelecimento.inscricoes
                ' Only the exact strings "True" and "False" are translated. Any other value
                ' reaches the grid unchanged.
                If inscricao.principal = "True" Then
                    inscricao.principal = "Sim"
                ElseIf inscricao.principal = "False" Then
                    inscricao.principal = "Não"
                End If
            Next
            ' Receives the list after the principal flag has been translated in place.
            objViaRapidaProtocoloDetalhes.AlimentaGridInscricoes(GridControlInscricoes, GridViewInscricoes, protocolo.dadosEstabelecimento.inscricoes)
        End If

        ' Grid de Áreas de Publicidades
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.areaPublicidades) Then
            ' Publicity areas are bound as received, with no field conversion.
            objViaRapidaProtocoloDetalhes.AlimentaGridAreaPublicidades(GridControlAreaPub, GridViewAreaPub, protocolo.dadosEstabelecimento.areaPublicidades)
        End If

        ' Grid de Formas de Atuação
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.formasAtuacao) Then
            ' Forms of operation are also bound unchanged.
            objViaRapidaProtocoloDetalhes.AlimentaGridFormasAtuacao(GridControlFormaAtu, GridViewFormaAtu, protocolo.dadosEstabelecimento.formasAtuacao)
        End If

        ' Grid de Horários de Funcionamento
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.horariosFuncionamento) Then
            ' Opening hours are bound without conversion as well.
            objViaRapidaProtocoloDetalhes.AlimentaGridHorariosFuncionamento(GridControlHorFunc, GridViewHorFunc, protocolo.dadosEstabelecimento.horariosFuncionamento)
        End If

        ' Grid de Atividades Econômicas
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.atividadesEconomicas) Then
            ' Two independent flags per activity are translated. Each uses the same exact-match
            ' rule, so one may change while the other stays as received.
            For Each atividade In protocolo.dadosEstabelecimento.atividadesEconomicas
                If atividade.atividadePrincipal = "True" Then
                    atividade.atividadePrincipal = "Sim"
                ElseIf atividade.atividadePrincipal = "False" Then
                    atividade.atividadePrincipal = "Não"
                End If
                If atividade.atividadeEstabelecidaNoLocal = "True" Then
                    atividade.atividadeEstabelecidaNoLocal = "Sim"
                ElseIf atividade.atividadeEstabelecidaNoLocal = "False" Then
                    atividade.atividadeEstabelecidaNoLocal = "Não"
                End If
            Next
            objViaRapidaProtocoloDetalhes.AlimentaGridAtividadesEconomicas(GridControlAtivEco, GridViewAtivEco, protocolo.dadosEstabelecimento.atividadesEconomicas)
        End If

        ' Grid de Atividades Auxiliares
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.atividadesAuxiliares) Then
            ' Same exact-match translation, applied to the auxiliary-principal flag only.
            For Each atividade In protocolo.dadosEstabelecimento.atividadesAuxiliares
                If atividade.atividadeAuxiliarPrincipal = "True" Then
                    atividade.atividadeAuxiliarPrincipal = "Sim"
                ElseIf atividade.atividadeAuxiliarPrincipal = "False" Then
                    atividade.atividadeAuxiliarPrincipal = "Não"
                End If
            Next
            objViaRapidaProtocoloDetalhes.AlimentaGridAtividadesAuxiliares(GridControlAtivAux, GridViewAtivAux, protocolo.dadosEstabelecimento.atividadesAuxiliares)
        End If

        ' Grid de Complementos de Endereço
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.enderecos) Then
            ' Complements come only from the first address, matching the single address shown in
            ' the text boxes. Each nested complement is flattened into a ComplementoGrid row that
            ' holds its description plus the code and description copied from tipoComplemento.
            If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.enderecos(0).complementos) Then
                Dim listaComplementoGrid As New List(Of dbViaRapidaApiMap.ComplementoGrid)
                ' This first instance is replaced on the first iteration. The New inside the loop
                ' is what matters: reusing one object would make every list entry the same row,
                ' showing only the last complement.
                Dim objComplementoGrid As New dbViaRapidaApiMap.ComplementoGrid
                For Each complemento In protocolo.dadosEstabelecimento.enderecos(0).complementos
                    objComplementoGrid = New dbViaRapidaApiMap.ComplementoGrid
                    objComplementoGrid.dsComplementoLogradouro = complemento.dsComplementoLogradouro
                    objComplementoGrid.cdTipoComplementoRfb = complemento.tipoComplemento.cdTipoComplementoRfb
                    objComplementoGrid.dsTipoComplemento = complemento.tipoComplemento.dsTipoComplemento
                    listaComplementoGrid.Add(objComplementoGrid)
                Next
                ' The same helper fills all three complement grids; only the control and view
                ' passed in differ.
                objViaRapidaProtocoloDetalhes.AlimentaGridComplementoEndereco(GridControlCompEnd, GridViewCompEnd, listaComplementoGrid)
            End If
        End If

        ' Grid de Complementos de Endereço Correspondência
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.enderecosCorrespondencia) Then
            ' Same flattening as above, for the first correspondence address.
            If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.dadosEstabelecimento.enderecosCorrespondencia(0).complementos) Then
                Dim listaComplementoEndCorreGrid As New List(Of dbViaRapidaApiMap.ComplementoGrid)
                Dim objComplementoEndCorreGrid As New dbViaRapidaApiMap.ComplementoGrid
                For Each complemento In protocolo.dadosEstabelecimento.enderecosCorrespondencia(0).complementos
                    objComplementoEndCorreGrid = New dbViaRapidaApiMap.ComplementoGrid
                    objComplementoEndCorreGrid.dsComplementoLogradouro = complemento.dsComplementoLogradouro
                    objComplementoEndCorreGrid.cdTipoComplementoRfb = complemento.tipoComplemento.cdTipoComplementoRfb
                    objComplementoEndCorreGrid.dsTipoComplemento = complemento.tipoComplemento.dsTipoComplemento
                    listaComplementoEndCorreGrid.Add(objComplementoEndCorreGrid)
                Next
                ' Binds the correspondence complements to their own grid pair.
                objViaRapidaProtocoloDetalhes.AlimentaGridComplementoEndereco(GridControlCompEndCorre, GridViewCompEndCorre, listaComplementoEndCorreGrid)
            End If
        End If

        End If

        ' Grid de Sócios
        If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.socios) Then
            ' Same image assignment as for the situations. The click handler below reacts to
            ' column 0 of this grid.
            For Each socio In protocolo.socios
                socio.img_detalhes = My.Resources.pesquisar
            Next
            ' The sócios list bound here is the one the click handler later searches by CPF.
            objViaRapidaProtocoloDetalhes.AlimentaGridSocios(GridControlSocios, GridViewSocios, protocolo.socios)
        End If

        ' Grid de Complementos de Endereço do Contador
        If Not IsNothing(protocolo.contador) Then
            If Not IsNothing(protocolo.contador.endereco) Then
                If objViaRapidaProtocoloDetalhes.TemItensValidos(protocolo.contador.endereco.complementos) Then
                    Dim listaComplementoEndContadorGrid As New List(Of dbViaRapidaApiMap.ComplementoGrid)
                    Dim objComplementoEndContadorGrid As New dbViaRapidaApiMap.ComplementoGrid
                    ' A fresh ComplementoGrid is built per complement, for the same reason as in
                    ' the address grids above.
                    For Each complemento In protocolo.contador.endereco.complementos
                        objComplementoEndContadorGrid = New dbViaRapidaApiMap.ComplementoGrid
                        objComplementoEndContadorGrid.dsComplementoLogradouro = complemento.dsComplementoLogradouro
                        objComplementoEndContadorGrid.cdTipoComplementoRfb = complemento.tipoComplemento.cdTipoComplementoRfb
                        objComplementoEndContadorGrid.dsTipoComplemento = complemento.tipoComplemento.dsTipoComplemento
                        listaComplementoEndContadorGrid.Add(objComplementoEndContadorGrid)
                    Next
                    objViaRapidaProtocoloDetalhes.AlimentaGridComplementoEndereco(GridControlCompEndContador, GridViewCompEndContador, listaComplementoEndContadorGrid)
                End If
            End If
        End If

    End Sub

    Private Sub GridViewSocios_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles GridViewSocios.RowCellClick
        ' Only clicks in column 0 open the details; clicks in other columns are ignored.
        If e.Column.AbsoluteIndex = 0 Then
            ' Reads the row's value in column 2 as the sócio key. ToString throws if that cell is
            ' Nothing.
            Dim socioCk = GridViewSocios.GetRowCellValue(e.RowHandle, GridViewSocios.Columns.Item(2)).ToString()
            ' Matches by exact CPF text and takes the first match. If no sócio matches, findSocio
            ' is Nothing and is passed on as is.
            Dim findSocio = _DadosProtocolo.socios.FirstOrDefault(Function(x) x.cpf = socioCk)
            Dim frmSocio = New FrmViaRapidaSocioDetalhes()
            frmSocio.DadosSocio = findSocio
            ' Modal: this handler does not return until the sócio form is closed.
            frmSocio.ShowDialog()
        End If
    End Sub

End Class
