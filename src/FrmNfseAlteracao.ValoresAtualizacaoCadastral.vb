' Keeps the monetary fields of this NFS-e alteration form in step with each other, and runs a
' panel that compares a provider's or taker's NFS-e data with its registry record. Each
' TextChanged handler recomputes the totals that depend on its box and then applies currency
' formatting to that box. Changes to the base box chain onward, because its own handler recomputes
' the ISS value. The comparison panel is filled on the NFS-e side from the form's text boxes and
' on the registry side from dbNfse lookups, and txtTipoAtualizacao records which entity is shown.
' The update button reads the registry labels back, splitting the address at "," and the city at
' "-", so the panel must be opened through one of the two open buttons first.
Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Objeto de acesso à camada de dados
    ''' </summary>
    Protected dbNfse As dbNfse

    ''' <summary>
    ''' Guarda a ID do municipio gerador para carregar as Exigibilidades do ISS e Regimes
    ''' </summary>
    Protected municipioGerador As Integer

    ''' <summary>
    ''' An unconditional discount lowers both the net value and the ISS base, so both are
    ''' recalculated here. The calculations read this box's text before TextBoxMoeda reformats it.
    ''' </summary>
    Private Sub txtDescontoIncondicionado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescontoIncondicionado.TextChanged
        'Atualiza o valor líquido do serviço
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, _
                             txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)

        'Atualiza a Base de Cálculo
        CalcularBaseCalculo(txtBaseCalculo, txtValorServicos.Text, txtValorDeducoes.Text, txtDescontoIncondicionado.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtDescontoIncondicionado)
    End Sub

    ''' <summary>
    ''' Unlike the unconditional discount, a conditional discount changes only the net value and
    ''' leaves the ISS base untouched.
    ''' </summary>
    Private Sub txtDescontoCondicionado_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescontoCondicionado.TextChanged
        'Atualiza o valor líquido do serviço
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, _
                             txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtDescontoCondicionado)
    End Sub

    ''' <summary>
    ''' The services value feeds both the ISS base and the net value. Updating the base first lets
    ''' the base box's own handler bring the ISS value up to date.
    ''' </summary>
    Private Sub txtValorServicos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorServicos.TextChanged
        'Calcula base de calculo do iss
        CalcularBaseCalculo(txtBaseCalculo, txtValorServicos.Text, txtValorDeducoes.Text, txtDescontoIncondicionado.Text)

        'Atualiza o valor líquido do serviço
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, _
                             txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtValorServicos)
    End Sub

    ''' <summary>
    ''' Deductions change only the ISS base. The net value is not recalculated from this handler.
    ''' </summary>
    Private Sub txtValorDeducoes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorDeducoes.TextChanged
        'Calcula base de calculo do iss
        CalcularBaseCalculo(txtBaseCalculo, txtValorServicos.Text, txtValorDeducoes.Text, txtDescontoIncondicionado.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtValorDeducoes)
    End Sub

    ''' <summary>
    ''' A new rate changes only the ISS value, which is computed from the current base text and this
    ''' rate.
    ''' </summary>
    Private Sub txtAliquota_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquota.TextChanged
        'Calcula o valor da iss
        CalcularValorIss(txtValorISS, txtBaseCalculo.Text, txtAliquota.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtAliquota)
    End Sub

    ''' <summary>
    ''' This handler runs on any change to the base, whether typed or written by
    ''' CalcularBaseCalculo, so the ISS value follows the base. No currency formatting is applied to
    ''' this box here.
    ''' </summary>
    Private Sub txtBaseCalculo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseCalculo.TextChanged
        'Calcula o valor da iss
        CalcularValorIss(txtValorISS, txtBaseCalculo.Text, txtAliquota.Text)
    End Sub

    ''' <summary>
    ''' Withheld ISS changes only the net value. This box is not reformatted here.
    ''' </summary>
    Private Sub txtValorISSRetido_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValorISSRetido.TextChanged
        'Calcula o valor líquido do serviço
        CalcularValorLiquido(txtValorLiquido, txtValorServicos.Text, txtValorPIS.Text, txtValorCOFINS.Text, txtValorINSS.Text, txtValorIR.Text, txtValorCSLL.Text, _
                             txtOutrasRetencoes.Text, txtValorISSRetido.Text, txtDescontoIncondicionado.Text, txtDescontoCondicionado.Text)
    End Sub

    ''' <summary>
    ''' Each federal tax (PIS, COFINS, INSS, IR, CSLL) has a base box and a rate box. A change to
    ''' either box recomputes that tax's value box from the pair.
    ''' </summary>
    Private Sub txtBasePIS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBasePIS.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorPIS, txtBasePIS.Text, txtAliquotaPIS.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtBasePIS)
    End Sub

    ''' <summary>
    ''' Same pattern as PIS, writing the result into txtValorCOFINS.
    ''' </summary>
    Private Sub txtBaseCOFINS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseCOFINS.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorCOFINS, txtBaseCOFINS.Text, txtAliquotaCOFINS.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtBaseCOFINS)
    End Sub

    ''' <summary>
    ''' Same pattern as PIS, writing the result into txtValorINSS.
    ''' </summary>
    Private Sub txtBaseINSS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseINSS.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorINSS, txtBaseINSS.Text, txtAliquotaINSS.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtBaseINSS)
    End Sub

    ''' <summary>
    ''' Same pattern as PIS, writing the result into txtValorIR.
    ''' </summary>
    Private Sub txtBaseIR_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseIR.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorIR, txtBaseIR.Text, txtAliquotaIR.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtBaseIR)
    End Sub

    ''' <summary>
    ''' Same pattern as PIS, writing the result into txtValorCSLL.
    ''' </summary>
    Private Sub txtBaseCSLL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBaseCSLL.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorCSLL, txtBaseCSLL.Text, txtAliquotaCSLL.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtBaseCSLL)
    End Sub

    ''' <summary>
    ''' A rate change recomputes the same tax as its base handler does, so the tax value stays
    ''' current whichever of the two boxes is edited last.
    ''' </summary>
    Private Sub txtAliquotaPIS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaPIS.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorPIS, txtBasePIS.Text, txtAliquotaPIS.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtAliquotaPIS)
    End Sub

    Private Sub txtAliquotaCOFINS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaCOFINS.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorCOFINS, txtBaseCOFINS.Text, txtAliquotaCOFINS.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtAliquotaCOFINS)
    End Sub

    Private Sub txtAliquotaINSS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaINSS.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorINSS, txtBaseINSS.Text, txtAliquotaINSS.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtAliquotaINSS)
    End Sub

    Private Sub txtAliquotaIR_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaIR.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorIR, txtBaseIR.Text, txtAliquotaIR.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtAliquotaIR)
    End Sub

    Private Sub txtAliquotaCSLL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAliquotaCSLL.TextChanged
        'Calcula o valor do imposto
        CalcularImposto(txtValorCSLL, txtBaseCSLL.Text, txtAliquotaCSLL.Text)

        'Configura o campo para valor monetário
        Utils.TextBoxMoeda(txtAliquotaCSLL)
    End Sub

    ''' <summary>
    ''' When the selected service changes, this handler re-decides whether the ISS rate may be
    ''' edited and reloads the withheld-services list. Any exception ends the handler silently, so a
    ''' failed conversion skips the remaining steps.
    ''' </summary>
    Private Sub cboServico_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboServico.SelectedValueChanged
        Try
            ' Both combos must already hold items, so nothing runs while they are still empty
            ' during loading.
            If cboServico.Items.Count > 0 Then
                If cboRetido.Items.Count > 0 Then

                    'Verificar se aliquota pode ser alterada
                    If txtIncidencia.Text = "" Then
                        ' A blank incidence box passes Nothing for that argument, because CInt("")
                        ' would throw. Otherwise the typed text is converted to an integer.
                        HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, CInt(cboExigibilidade.SelectedValue.ToString), CInt(cboRetido.SelectedValue.ToString), CInt(cboOptanteSimples.SelectedValue.ToString), municipioGerador, Nothing, CInt(cboServico.SelectedValue.ToString))
                    Else
                        HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, CInt(cboExigibilidade.SelectedValue.ToString), CInt(cboRetido.SelectedValue.ToString), CInt(cboOptanteSimples.SelectedValue.ToString), municipioGerador, CInt(txtIncidencia.Text), CInt(cboServico.SelectedValue.ToString))
                    End If

                    'Buscar serviços retidos
                    BuscarServicoRetido(cboRetido, CInt(cboServico.SelectedValue.ToString))
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moving between columns checks the focused service row. A missing or zero unit value sends
    ''' focus back to ValorUnitario. Otherwise a missing or zero quantity sends focus to Quantidade.
    ''' Only when both are non-zero is the line value calculated. For example, unit value 12.50 with
    ''' quantity 3 calls CalcularValorServico with "12.50" and "3".
    ''' </summary>
    Private Sub grdViewServicos_FocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grdViewServicos.FocusedColumnChanged
        Try
            If grdViewServicos.RowCount > 0 Then

                'Definir qual a visão de serviços
                Dim _VisaoServicos As DevExpress.XtraGrid.Views.Base.ColumnView

                'Recupera a visão de serviços atual
                _VisaoServicos = grdServicos.FocusedView

                'Pegar as células de valor que serão utilizadas para cálculo
                Dim _ValorUnitario As Object = grdViewServicos.GetFocusedRowCellValue("ValorUnitario")
                ' The quantity must parse as an Integer, so text such as "2.5" throws and is
                ' swallowed by the Catch, leaving focus where it is.
                Dim _Quantidade As Object = grdViewServicos.GetFocusedRowCellValue("Quantidade")

                'Verificar se o valor é nulo
                If IsDBNull(_ValorUnitario) Then
                    'Focar na coluna valorUnitario e limpar e sair
                    FocarColuna(_VisaoServicos, "ValorUnitario", "")
                ElseIf Decimal.Parse(CStr(_ValorUnitario)) = New Decimal(0) Then
                    'Focar na coluna valorUnitario e limpar e sair
                    FocarColuna(_VisaoServicos, "ValorUnitario", CStr(_ValorUnitario))
                Else
                    ' The quantity is checked only after the unit value has passed its own checks.
                    If IsDBNull(_Quantidade) Then
                        'Focar na coluna Quantidade e limpar e sair
                        FocarColuna(_VisaoServicos, "Quantidade", "")
                    ElseIf Integer.Parse(CStr(_Quantidade)) = 0 Then
                        'Focar na coluna Quantidade e limpar e sair
                        FocarColuna(_VisaoServicos, "Quantidade", CStr(_Quantidade))
                    Else
                        'Calcular o valor do serviço
                        CalcularValorServico(grdViewServicos, CStr(_ValorUnitario), CStr(_Quantidade))
                    End If
                End If

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the column by field name and searches it for a row whose display text matches
    ''' valorSelecionado, starting at the row after the focused one. The row found becomes focused,
    ''' then focus moves to that column. Callers pass "" for a null cell and the cell's own text for
    ''' a zero.
    ''' </summary>
    Private Sub FocarColuna(ByVal view As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal nomeColuna As String, ByVal valorSelecionado As String)
        'Recupera a coluna à ser selecionada
        Dim _Coluna As DevExpress.XtraGrid.Columns.GridColumn = view.Columns(nomeColuna)

        ' An unknown column name leaves focus unchanged.
        If _Coluna IsNot Nothing Then
            'Criar variavel de linha
            Dim _linha As Integer = view.LocateByDisplayText(view.FocusedRowHandle + 1, _Coluna, valorSelecionado)

            'Focar na linha
            view.FocusedRowHandle = _linha

            'Focar na coluna
            view.FocusedColumn = _Coluna

        End If
    End Sub

    ''' <summary>
    ''' Closes the comparison panel without sending anything to PreencherDadosPrestador or
    ''' PreencherDadosTomador.
    ''' </summary>
    Private Sub btnFecharDadosCadastrais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFecharDadosCadastrais.Click
        pnlAtualizarDadosCadastrais.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the registry record for the provider document and fills both sides of the panel. It
    ''' reads only Rows(0), so the lookup must return at least one row. The registry CEP has "-" and
    ''' "." removed, is parsed as an Integer and is reformatted, so "01.310-100" becomes 1310100 and
    ''' then "01310-100". The NFS-e side is filled first because the registry call then overwrites
    ''' the shared lblCidadeCod and lblCidadeIbge labels. For the provider, the registry city name
    ''' lands in lblCidadeCod and the looked-up IBGE value lands in lblCidadeIbge.
    ''' </summary>
    Private Sub btnAtualizarPrestador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtualizarPrestador.Click
        'Buscar dados prestador
        Dim _DadosPrestador As DataTable = dbNfse.BuscarPrestador(txtPrestadorDoc.Text)

        'Buscar nome fantasia
        Dim _NomeFantasia As String = ""
        ' Only the trade name, both registrations and the phone are checked for DBNull and fall
        ' back to "". The other columns go straight through CStr.
        If Not IsDBNull(_DadosPrestador.Rows(0).Item("nomefantasia")) Then
            _NomeFantasia = CStr(_DadosPrestador.Rows(0).Item("nomefantasia"))
        End If

        'Buscar inscr.municipal
        Dim _InscMunicipal As String = ""
        If Not IsDBNull(_DadosPrestador.Rows(0).Item("inscr_municipal")) Then
            _InscMunicipal = CStr(_DadosPrestador.Rows(0).Item("inscr_municipal"))
        End If

        'Buscar inscr.estadual
        Dim _InscEstadual As String = ""
        If Not IsDBNull(_DadosPrestador.Rows(0).Item("inscr_estadual")) Then
            _InscEstadual = CStr(_DadosPrestador.Rows(0).Item("inscr_estadual"))
        End If

        'Buscar telefone
        Dim _Telefone As String = ""
        If Not IsDBNull(_DadosPrestador.Rows(0).Item("tel_comercial")) Then
            _Telefone = CStr(_DadosPrestador.Rows(0).Item("tel_comercial"))
        End If

        'Buscar ibge
        Dim _IBGE As Object = dbNfse.BuscarIBGECidade(CStr(_DadosPrestador.Rows(0).Item("Cidade")), CStr(_DadosPrestador.Rows(0).Item("uf")))

        'Preencher campos atualização nfse
        PreencherAtualizacaoDadosNfse("P", txtPrestadorNomeFantasia.Text, txtPrestadorRazaoSocial.Text, txtPrestadorDoc.Text, txtPrestadorInscricaoMunicipal.Text,
                                      txtPrestadorInscricaoEstadual.Text, (txtPrestadorLogradouro.Text & ", " & txtPrestadorNumero.Text), txtPrestadorComplemento.Text,
                                      txtPrestadorBairro.Text, txtPrestadorCidade.Text, txtPrestadorCep.Text, txtPrestadorTelefone.Text, txtPrestadorEmail.Text, lblCidadeCod.Text, lblCidadeIbge.Text)

        'Preencher campos atualização cadastro
        PreencherAtualizacaoCadastro("P", _NomeFantasia, CStr(_DadosPrestador.Rows(0).Item("razaosocial")), CStr(_DadosPrestador.Rows(0).Item("cpfcnpj")), _InscMunicipal, _
                                     _InscEstadual, CStr(_DadosPrestador.Rows(0).Item("logradouro") & ", " & _DadosPrestador.Rows(0).Item("numero")), CStr(_DadosPrestador.Rows(0).Item("complemento")), _
                                     CStr(_DadosPrestador.Rows(0).Item("bairro")), CStr(_DadosPrestador.Rows(0).Item("cidade") & "-" & _DadosPrestador.Rows(0).Item("uf")), _
                                     Integer.Parse(_DadosPrestador.Rows(0).Item("cep").ToString.Replace("-", "").Replace(".", "")).ToString("00000-000"), _Telefone, CStr(_DadosPrestador.Rows(0).Item("email")), CStr(_DadosPrestador.Rows(0).Item("cidade")), CStr(_IBGE))

        'Preencher label tipo usuário
        lblTipoUsuario.Text = "PRESTADOR"
        ' btnAtualizarDadosCadastrais_Click reads this marker to choose between the provider and
        ' taker updates.
        txtTipoAtualizacao.Text = "P"

        ' The panel is shown only after every label on both sides has been filled.
        pnlAtualizarDadosCadastrais.Visible = True
    End Sub

    Private Sub btnAtualizarTomador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtualizarTomador.Click
        ' The taker panel logic lives in its own method so it can be opened from more than this
        ' button.
        AbrirPainelAtualizaçãoTomador()
    End Sub

    ''' <summary>
    ''' Looks up the taker by provider document and taker document and fills both sides from
    ''' Rows(0). Unlike the provider path, no column is checked for DBNull and the CEP is passed
    ''' exactly as stored. The trade name is empty and hidden for takers. The registry city code and
    ''' city name go into lblCidadeCod and lblCidadeIbge.
    ''' </summary>
    Private Sub AbrirPainelAtualizaçãoTomador()
        'Buscar dados tomador
        Dim _DadosTomador As DataTable = dbNfse.BuscarTomador(txtPrestadorDoc.Text, txtTomadorCpfCnpj.Text)

        'Preencher campos atualização nfse
        PreencherAtualizacaoDadosNfse("T", "", txtTomadorRazaoSocial.Text, txtTomadorCpfCnpj.Text, txtTomadorInscricaoMunicipal.Text,
                                      txtTomadorInscricaoEstadual.Text, (txtTomadorLogradouro.Text & ", " & txtTomadorNumero.Text), txtTomadorComplemento.Text,
                                      txtTomadorBairro.Text, txtTomadorCidade.Text, txtTomadorCep.Text, txtTomadorTelefone.Text, txtTomadorEmail.Text, txtTomadorCidadeCod.Text, txtTomadorCidadeIbge.Text)

        'Preencher campos atualização cadastro
        PreencherAtualizacaoCadastro("T", "", CStr(_DadosTomador.Rows(0).Item("RazaoSocialTomador")), CStr(_DadosTomador.Rows(0).Item("CpfCnpjTomador")), CStr(_DadosTomador.Rows(0).Item("InscricaoMunicipalTomador")),
                                     CStr(_DadosTomador.Rows(0).Item("InscricaoEstadualTomador")), CStr(_DadosTomador.Rows(0).Item("EnderecoTomador") & ", " & _DadosTomador.Rows(0).Item("NumeroEnderecoTomador")),
                                     CStr(_DadosTomador.Rows(0).Item("ComplementoEnderecoTomador")), CStr(_DadosTomador.Rows(0).Item("BairroTomador")),
                                     CStr(_DadosTomador.Rows(0).Item("CidadeTomador") & "-" & _DadosTomador.Rows(0).Item("UfTomador")), CStr(_DadosTomador.Rows(0).Item("CepTomador")), CStr(_DadosTomador.Rows(0).Item("TelefoneTomador")), CStr(_DadosTomador.Rows(0).Item("EmailTomador")), _
                                     CStr(_DadosTomador.Rows(0).Item("CidadeTomadorCod")), CStr(_DadosTomador.Rows(0).Item("CidadeTomador")))

        'Preencher label tipo usuário
        lblTipoUsuario.Text = "TOMADOR"
        ' Marks the panel as holding a taker, so the update button takes the PreencherDadosTomador
        ' branch.
        txtTipoAtualizacao.Text = "T"

        pnlAtualizarDadosCadastrais.Visible = True
    End Sub

    ''' <summary>
    ''' Fills the NFS-e side of the panel. Only "P" shows the trade name; any other value hides it
    ''' but keeps the label's previous text.
    ''' </summary>
    Private Sub PreencherAtualizacaoDadosNfse(ByVal tipoAtualizacao As String, ByVal nomeFantasia As String, ByVal razaoSocial As String, ByVal cpfCnpj As String, ByVal inscMunicipal As String, ByVal inscEstadual As String,
                                               ByVal logradouro As String, ByVal complemento As String, ByVal bairro As String, ByVal cidade As String, ByVal cep As String, ByVal telefone As String, ByVal email As String, ByVal cidadeCod As String, ByVal cidadeIbge As String)
        If tipoAtualizacao = "P" Then
            lblNomeFantasiaTitulo.Visible = True
            lblNomeFantasia.Visible = True
            lblNomeFantasia.Text = nomeFantasia

        Else
            ' The label is hidden and its text is not cleared.
            lblNomeFantasiaTitulo.Visible = False
            lblNomeFantasia.Visible = False

        End If
        lblNfseRazaoSocial.Text = razaoSocial
        lblNfseCpfCnpj.Text = cpfCnpj
        lblNfseInscMunicipal.Text = inscMunicipal
        lblNfseInscEstadual.Text = inscEstadual
        lblNfseLogradouro.Text = logradouro
        lblNfseComplemento.Text = complemento
        lblNfseBairro.Text = bairro
        ' City text is upper-cased so both sides can be compared in the same case.
        lblNfseCidade.Text = cidade.ToUpper
        lblNfseCep.Text = cep
        lblNfseTelefone.Text = telefone
        lblNfseEmail.Text = email
        ' These two labels are shared with PreencherAtualizacaoCadastro, so whichever method runs
        ' last decides their values.
        lblCidadeCod.Text = cidadeCod
        lblCidadeIbge.Text = cidadeIbge
    End Sub

    ''' <summary>
    ''' Fills the registry side, which the update button later reads back. The city arrives as
    ''' "Cidade-UF" and is upper-cased, so "Campinas-SP" is shown as "CAMPINAS-SP".
    ''' </summary>
    Private Sub PreencherAtualizacaoCadastro(ByVal tipoAtualizacao As String, ByVal nomeFantasia As String, ByVal razaoSocial As String, ByVal cpfCnpj As String, ByVal inscMunicipal As String, ByVal inscEstadual As String,
                                            ByVal logradouro As String, ByVal complemento As String, ByVal bairro As String, ByVal cidade As String, ByVal cep As String, ByVal telefone As String, ByVal email As String, ByVal cidadeCod As String, ByVal cidadeIbge As String)
        If tipoAtualizacao = "P" Then
            lblCadNomeFantasiaTitulo.Visible = True
            lblCadNomeFantasia.Visible = True
            lblCadNomeFantasia.Text = nomeFantasia

        Else
            ' As on the NFS-e side, hiding leaves the previous trade name in lblCadNomeFantasia.
            ' The update button still reads that text on the provider path.
            lblCadNomeFantasiaTitulo.Visible = False
            lblCadNomeFantasia.Visible = False

        End If
        lblCadRazaoSocial.Text = razaoSocial
        lblCadCpfCnpj.Text = cpfCnpj
        lblCadInscMunicipal.Text = inscMunicipal
        lblCadInscEstadual.Text = inscEstadual
        lblCadLogradouro.Text = logradouro
        lblCadComplemento.Text = complemento
        lblCadBairro.Text = bairro
        lblCadCidade.Text = cidade.ToUpper
        lblCadCep.Text = cep
        lblCadTelefone.Text = telefone
        lblCadEmail.Text = email
        ' Overwrites whatever PreencherAtualizacaoDadosNfse wrote to these shared labels, which is
        ' why callers run this method second.
        lblCidadeCod.Text = cidadeCod
        lblCidadeIbge.Text = cidadeIbge
    End Sub

    ''' <summary>
    ''' Shows the ISS requirement, the regime and the Simples option on the NFS-e side of the panel.
    ''' </summary>
    Private Sub PreencherAtualizacaoDadosFiscaisNfse(ByVal exigibilidadeISS As String, ByVal regime As String, ByVal optanteSimples As String)
        lblNfseExigibilidade.Text = exigibilidadeISS
        lblNfseRegime.Text = regime
        lblNfseOptanteSimples.Text = optanteSimples
    End Sub

    ''' <summary>
    ''' Registry-side counterpart of PreencherAtualizacaoDadosFiscaisNfse, writing to the lblCad
    ''' labels.
    ''' </summary>
    Private Sub PreencherAtualizacaoDadosFiscaisCadastro(ByVal exigibilidadeISS As String, ByVal regime As String, ByVal optanteSimples As String)
        lblCadExigibilidade.Text = exigibilidadeISS
        lblCadRegime.Text = regime
        lblCadOptanteSimples.Text = optanteSimples
    End Sub

    ''' <summary>
    ''' Rebuilds the separate fields from the registry labels. "Rua A, 100" splits into "Rua A" and
    ''' " 100", keeping the leading space. "CAMPINAS-SP" splits into "CAMPINAS" and "SP". Index (1)
    ''' takes only the piece after the first separator, and an address with no comma throws here
    ''' because this handler has no Catch. The provider branch passes the trade name, and the taker
    ''' branch passes lblCidadeIbge in addition.
    ''' </summary>
    Private Sub btnAtualizarDadosCadastrais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtualizarDadosCadastrais.Click

        'Verificar se é atualização Prestador/Tomador
        If txtTipoAtualizacao.Text = "P" Then
            'Atualiza o prestador
            PreencherDadosPrestador(lblCadCpfCnpj.Text, lblCadNomeFantasia.Text, lblCadRazaoSocial.Text, lblCadInscMunicipal.Text, lblCadInscEstadual.Text,
                                        lblCadLogradouro.Text.Split(","c)(0), lblCadLogradouro.Text.Split(","c)(1), lblCadComplemento.Text, lblCadBairro.Text, lblCadCidade.Text.Split("-"c)(0), lblCadCidade.Text.Split("-"c)(1),
                                        lblCadCep.Text, lblCadTelefone.Text, lblCadEmail.Text, lblCidadeCod.Text)

        Else
            'Atualizar o tomador
            PreencherDadosTomador(lblCadCpfCnpj.Text, lblCadRazaoSocial.Text, lblCadInscMunicipal.Text, lblCadInscEstadual.Text,
                                        lblCadLogradouro.Text.Split(","c)(0), lblCadLogradouro.Text.Split(","c)(1), lblCadComplemento.Text, lblCadBairro.Text, lblCadCidade.Text.Split("-"c)(0), lblCadCidade.Text.Split("-"c)(1),
                                        lblCadCep.Text, lblCadTelefone.Text, lblCadEmail.Text, lblCidadeCod.Text, lblCidadeIbge.Text)

        End If

        ' The panel closes only after the chosen update call returns; an exception in either
        ' branch leaves it open.
        pnlAtualizarDadosCadastrais.Visible = False
    End Sub

End Class
