' Loads one stored NFS-e into the editing form and keeps its linked controls in step as the user
' edits. PreencherDadosNfse copies the first row of the note table into textboxes and hands groups
' of columns to helpers that bind combos to fixed lists or to lists queried from dbNfse, then
' choose the saved value. Choosing a state or city fires the SelectedIndexChanged and
' SelectedValueChanged handlers below, which reload the city list or write a looked-up code into a
' textbox. Stored values are therefore written after those selections, and the enabling checks run
' last. Double-clicking the search grid is the entry point that loads a note and switches from the
' search panel to the edit panel.
Imports Arrecadacao.CENTRALXML
Imports System.IO
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

#Region "Nota"

    ''' <summary>
    ''' Reads only Rows(0), so an empty table throws. Each column assigned straight to a Text
    ''' property must not be DBNull, because converting DBNull to String raises
    ''' InvalidCastException. The servicos table is not read; the services grid queries its own rows
    ''' by the note ID.
    ''' </summary>
    Private Sub PreencherDadosNfse(nota As DataTable, servicos As DataTable)
        txtNfseID.Text = nota.Rows(0).Item("ID")
        txtNfseNum.Text = nota.Rows(0).Item("NumeroNfs")
        txtNfseNumSubstituida.Text = nota.Rows(0).Item("NumeroNfsSubstituida")
        txtNfseCodigoVerificacao.Text = nota.Rows(0).Item("CodigoVerificacao")
        ' Competência is shown as a date only, while the emission date below also shows the time.
        dtpCompetencia.Value = CDate(nota.Rows(0).Item("Competencia"))
        dtpCompetencia.CustomFormat = "dd/MM/yyyy"
        dtpEmissao.Value = CDate(nota.Rows(0).Item("DataEmissaoNfs"))
        dtpEmissao.CustomFormat = "dd/MM/yyyy HH:mm:ss"

        PreencherDadosPrestador(nota.Rows(0).Item("PrestadorCpfCnpj"),
                                nota.Rows(0).Item("PrestadorNomeFantasia"),
                                nota.Rows(0).Item("PrestadorRazaoSocial"),
                                nota.Rows(0).Item("PrestadorInscricaoMunicipal"),
                                nota.Rows(0).Item("PrestadorInscricaoEstadual"),
                                nota.Rows(0).Item("PrestadorEndereco"),
                                nota.Rows(0).Item("PrestadorEnderecoNumero"),
                                nota.Rows(0).Item("PrestadorEnderecoComplemento"),
                                nota.Rows(0).Item("PrestadorEnderecoBairro"),
                                nota.Rows(0).Item("PrestadorCidadeNome"),
                                nota.Rows(0).Item("PrestadorEnderecoUF"),
                                nota.Rows(0).Item("PrestadorEnderecoCep"),
                                nota.Rows(0).Item("PrestadorTelefone"),
                                nota.Rows(0).Item("PrestadorEmail"),
                                nota.Rows(0).Item("PrestadorEnderecoCidade"))

        PreencherDadosTomador(nota.Rows(0).Item("TomadorCpfCnpj"),
                              nota.Rows(0).Item("TomadorRazaoSocial"),
                              nota.Rows(0).Item("TomadorInscricaoMunicipal"),
                              nota.Rows(0).Item("TomadorInscricaoEstadual"),
                              nota.Rows(0).Item("TomadorEndereco"),
                              nota.Rows(0).Item("TomadorEnderecoNumero"),
                              nota.Rows(0).Item("TomadorEnderecoComplemento"),
                              nota.Rows(0).Item("TomadorEnderecoBairro"),
                              nota.Rows(0).Item("TomadorCidadeNome"),
                              nota.Rows(0).Item("TomadorEnderecoUF"),
                              nota.Rows(0).Item("TomadorEnderecoCep"),
                              nota.Rows(0).Item("TomadorTelefone"),
                              nota.Rows(0).Item("TomadorEmail"),
                              nota.Rows(0).Item("TomadorEnderecoCidadeCod"),
                              nota.Rows(0).Item("TomadorEnderecoCidade"))

        ' The exigibilidade combo is filled before HabilitarMunicipioIncidencia and
        ' HabilitarNumeroProcesso, which both read its SelectedValue.
        PreencherCboExigibilidadeISS(cboExigibilidade, nota.Rows(0).Item("ExigibilidadeISS"))
        txtNumeroProcesso.Text = nota.Rows(0).Item("NumeroProcesso")
        PreencherCboRegime(cboRegime, nota.Rows(0).Item("RegimeEspecialTributacao"))
        PreencherCboSimNao(cboIncentivoFiscal, nota.Rows(0).Item("IncentivoFiscal"))
        PreencherCboSimNao(cboOptanteSimples, nota.Rows(0).Item("OptanteSimplesNacional"))

        ' The incidence municipality is optional. With a null UF, the state combo is rebound with
        ' no selection, the city combo is left as it was, and the IBGE text is cleared.
        If Not IsDBNull(nota.Rows(0).Item("MunicipioIncidenciaUF")) Then
            PreencherMunicipios(cboIncidenciaUF, cboIncidenciaCidade,
                                nota.Rows(0).Item("MunicipioIncidenciaUF"), nota.Rows(0).Item("MunicipioIncidenciaCod"))

            ' Assigned after PreencherMunicipios because selecting the city fires
            ' cboIncidenciaCidade_SelectedValueChanged, which overwrites this textbox with a
            ' looked-up code. Writing the stored value afterwards keeps the saved one.
            txtIncidencia.Text = nota.Rows(0).Item("MunicipioIncidencia")
        Else
            PreencherMunicipios(cboIncidenciaUF, cboIncidenciaCidade, "", 0)
            txtIncidencia.Text = ""
        End If

        PreencherMunicipios(cboPrestacaoUF, cboPrestacaoCidade,
                            nota.Rows(0).Item("MunicipioPrestacaoServicoUF"), nota.Rows(0).Item("MunicipioPrestacaoServicoCod"))

        ' Written after the prestação combos are selected for the same reason as the incidence
        ' textbox.
        txtPrestacao.Text = nota.Rows(0).Item("MunicipioPrestacaoServico")

        HabilitarMunicipioIncidencia(cboExigibilidade.SelectedValue, cboIncidenciaUF, cboIncidenciaCidade, txtIncidencia)

        ' The provider code is passed as the Double "cadastro" used by the CNAE lookup.
        PreencherCboCnae(cboCNAE, nota.Rows(0).Item("PrestadorCodigo"), nota.Rows(0).Item("CodigoCnae"))
        PreencherCboServicos(cboServico, nota.Rows(0).Item("PrestadorCpfCnpj"), nota.Rows(0).Item("ItemListaServico"))
        PreencherGridServicos(nota.Rows(0).Item("ID"), grdServicos, grdViewServicos)

        ' Each federal tax base falls back to ValorServicos when its own column is null. For
        ' example, with ValorServicos 1000, BaseCalculoPis null and BaseCalculoCofins 800, the PIS
        ' base shows 1000 and the COFINS base shows 800.
        Dim basePis = nota.Rows(0).Item("ValorServicos")
        If Not IsDBNull(nota.Rows(0).Item("BaseCalculoPis")) Then basePis = nota.Rows(0).Item("BaseCalculoPis")
        Dim baseCofins = nota.Rows(0).Item("ValorServicos")
        If Not IsDBNull(nota.Rows(0).Item("BaseCalculoCofins")) Then baseCofins = nota.Rows(0).Item("BaseCalculoCofins")
        Dim baseInss = nota.Rows(0).Item("ValorServicos")
        If Not IsDBNull(nota.Rows(0).Item("BaseCalculoInss")) Then baseInss = nota.Rows(0).Item("BaseCalculoInss")
        Dim baseIr = nota.Rows(0).Item("ValorServicos")
        If Not IsDBNull(nota.Rows(0).Item("BaseCalculoIr")) Then baseIr = nota.Rows(0).Item("BaseCalculoIr")
        Dim baseCsll = nota.Rows(0).Item("ValorServicos")
        If Not IsDBNull(nota.Rows(0).Item("BaseCalculoCsll")) Then baseCsll = nota.Rows(0).Item("BaseCalculoCsll")

        txtBasePIS.Text = basePis
        txtAliquotaPIS.Text = nota.Rows(0).Item("AliquotaPis")
        txtValorPIS.Text = nota.Rows(0).Item("ValorPis")
        txtBaseCOFINS.Text = baseCofins
        txtAliquotaCOFINS.Text = nota.Rows(0).Item("AliquotaCofins")
        txtValorCOFINS.Text = nota.Rows(0).Item("ValorCofins")
        txtBaseINSS.Text = baseInss
        txtAliquotaINSS.Text = nota.Rows(0).Item("AliquotaInss")
        txtValorINSS.Text = nota.Rows(0).Item("ValorInss")
        txtBaseIR.Text = baseIr
        txtAliquotaIR.Text = nota.Rows(0).Item("AliquotaIr")
        txtValorIR.Text = nota.Rows(0).Item("ValorIr")
        txtBaseCSLL.Text = baseCsll
        txtAliquotaCSLL.Text = nota.Rows(0).Item("AliquotaCsll")
        txtValorCSLL.Text = nota.Rows(0).Item("ValorCsll")
        txtDescontoCondicionado.Text = nota.Rows(0).Item("DescontoCondicionado")
        txtDescontoIncondicionado.Text = nota.Rows(0).Item("DescontoIncondicionado")
        txtOutrasRetencoes.Text = nota.Rows(0).Item("OutrasRetencoes")
        txtValorDeducoes.Text = nota.Rows(0).Item("ValorDeducoes")
        txtValorServicos.Text = nota.Rows(0).Item("ValorServicos")
        txtBaseCalculo.Text = nota.Rows(0).Item("BaseCalculo")
        txtAliquota.Text = nota.Rows(0).Item("AliquotaServicos")
        txtValorISS.Text = nota.Rows(0).Item("ValorIss")
        ' Any IssRetido value other than 1, including 0, is shown as NÃO.
        PreencherCboSimNao(cboRetido, nota.Rows(0).Item("IssRetido"))
        txtValorISSRetido.Text = nota.Rows(0).Item("ValorIssRetido")
        txtValorRecolher.Text = nota.Rows(0).Item("ValorRecolher")
        txtValorTributos.Text = nota.Rows(0).Item("ValorTotalTributos")
        txtValorLiquido.Text = nota.Rows(0).Item("ValorLiquidoNfs")
        txtCodigoObra.Text = nota.Rows(0).Item("CodigoObra")
        txtArt.Text = nota.Rows(0).Item("Art")
        txtInformacoesAdicionais.Text = nota.Rows(0).Item("OutrasInformacoes")

        HabilitarNumeroProcesso(cboExigibilidade.SelectedValue, txtNumeroProcesso)

        ' Runs last so it sees the final state of the exigibilidade, retention, Simples and
        ' service combos and the incidence text.
        HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, cboExigibilidade.SelectedValue, cboRetido.SelectedValue, cboOptanteSimples.SelectedValue, municipioGerador, txtIncidencia.Text, cboServico.SelectedValue)
    End Sub

#End Region

#Region "Municipios"

    ''' <summary>
    ''' Always rebinds the state list. The city list is rebound only when a state is given; Nothing
    ''' compares equal to "" in VB, so it is treated as no state.
    ''' </summary>
    Private Sub PreencherMunicipios(cboEstados As ComboBox, cboCidades As ComboBox, estadoSelecionado As String, cidadeSelecionada As Integer)
        Dim dtEstados As DataTable = dbNfse.BuscarEstados()

        cboEstados.DataSource = dtEstados.DefaultView
        cboEstados.ValueMember = "EstadoSigla"
        cboEstados.DisplayMember = "EstadoSigla"

        If estadoSelecionado <> "" Then
            ' Selecting the state fires cboIncidenciaUF_SelectedIndexChanged or
            ' cboPrestacaoUF_SelectedIndexChanged, which already binds the cities. The explicit
            ' rebind below then fixes the selected city.
            cboEstados.SelectedValue = estadoSelecionado

            Dim dtCidades As DataTable = dbNfse.BuscarCidades(estadoSelecionado)

            cboCidades.DataSource = dtCidades.DefaultView
            cboCidades.ValueMember = "CidadeId"
            cboCidades.DisplayMember = "CidNome"

            ' A city value of 0 means no city was stored.
            If cidadeSelecionada <> 0 Then
                cboCidades.SelectedValue = cidadeSelecionada
            Else
                ' With a state but no city, the first row (index 0) is selected. An empty list
                ' raises ArgumentOutOfRangeException here.
                cboCidades.SelectedIndex = 0
            End If
        Else
            ' -1 matches no state abbreviation, so no state is shown as chosen.
            cboEstados.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Used by the state-change handlers and always selects the first city. An empty city list
    ''' throws here, and the callers' empty Catch swallows the error.
    ''' </summary>
    Private Sub PreencherCboMunicipios(cboEstados As ComboBox, cboCidades As ComboBox, estadoSelecionado As String)
        cboEstados.SelectedValue = estadoSelecionado

        Dim dtCidades As DataTable = dbNfse.BuscarCidades(estadoSelecionado)

        cboCidades.DataSource = dtCidades.DefaultView
        cboCidades.ValueMember = "CidadeId"
        cboCidades.DisplayMember = "CidNome"
        cboCidades.SelectedIndex = 0
    End Sub

#End Region

#Region "CNAE"

    Private Sub PreencherCboCnae(cboCnaes As ComboBox, cadastro As Double, cnaeSelecionado As String)


        ' The stored CNAE is passed to the query as well as used for the selection.
        Dim dtCnaes As DataTable = dbNfse.BuscarCnaes(cadastro, cnaeSelecionado)

        cboCnaes.DataSource = dtCnaes.DefaultView
        cboCnaes.ValueMember = "VALUE"
        cboCnaes.DisplayMember = "TEXT"
        ' The value is compared in its seven-character zero-padded form, so "620150" is looked up
        ' as "0620150".
        cboCnaes.SelectedValue = cnaeSelecionado.PadLeft(7, "0"c)

    End Sub

#End Region

#Region "Servicos"

    Private Sub PreencherCboServicos(cboServicos As ComboBox, prestadorCpfCnpj As String, servicoSelecionado As String)
        ' CInt throws when the stored service item is not numeric. The same integer is passed to
        ' the query and used as the selected SubItemLista.
        Dim dtServicos As DataTable = dbNfse.BuscarServicos(prestadorCpfCnpj, CInt(servicoSelecionado))

        ' Bound to the DataTable itself, whereas the other lookup combos bind to its DefaultView.
        cboServicos.DataSource = dtServicos
        cboServicos.ValueMember = "SubItemLista"
        cboServicos.DisplayMember = "DescItemLista"
        cboServicos.SelectedValue = CInt(servicoSelecionado)

    End Sub

#End Region

#Region "KeyUp"

    ''' <summary>
    ''' Delete clears the state. Setting SelectedIndex to -1 fires the state-change handler first,
    ''' which may rebind the cities. Clearing the city DataSource afterwards leaves the city list
    ''' empty either way.
    ''' </summary>
    Private Sub cboIncidenciaUF_KeyUp(sender As Object, e As KeyEventArgs) Handles cboIncidenciaUF.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboIncidenciaUF.SelectedIndex = -1
            cboIncidenciaCidade.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Delete clears the city and its IBGE text together, so no code is left for a city that is no
    ''' longer selected.
    ''' </summary>
    Private Sub cboIncidenciaCidade_KeyUp(sender As Object, e As KeyEventArgs) Handles cboIncidenciaCidade.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboIncidenciaCidade.SelectedIndex = -1
            txtIncidencia.Text = ""
        End If
    End Sub

    Private Sub cboCNAE_KeyUp(sender As Object, e As KeyEventArgs) Handles cboCNAE.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboCNAE.SelectedIndex = -1
        End If
    End Sub

    Private Sub cboServico_KeyUp(sender As Object, e As KeyEventArgs) Handles cboServico.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboServico.SelectedIndex = -1
        End If
    End Sub

    Private Sub cboRetido_KeyUp(sender As Object, e As KeyEventArgs) Handles cboRetido.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboRetido.SelectedIndex = -1
        End If
    End Sub

#End Region

#Region "Grid"

    ''' <summary>
    ''' Columns are addressed by position 0–4, so the view must already define at least five
    ''' columns; a missing one throws and is reported in a message box. The splash screen is closed
    ''' on both paths.
    ''' </summary>
    Private Sub PreencherGridServicos(idNfse As Integer, grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)

            ' Lets the splash form paint before the blocking query runs.
            Application.DoEvents()
            Dim dt As DataTable = dbNfse.BuscarNfseServicos(idNfse)

            grid.DataSource = dt

            grid1.Columns(0).FieldName = "ID"
            grid1.Columns(0).Visible = False

            grid1.Columns(1).FieldName = "Discriminacao"
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).FieldName = "ValorUnitario"
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(2).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ' "C" formats as currency in the current culture.
            grid1.Columns(2).DisplayFormat.FormatString = "C"

            grid1.Columns(3).FieldName = "Quantidade"
            grid1.Columns(3).OptionsColumn.AllowEdit = False

            grid1.Columns(4).FieldName = "ValorTotal"
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(4).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            grid1.Columns(4).DisplayFormat.FormatString = "C"

            Application.DoEvents()

            SplashScreenManager.CloseForm()
        Catch ex As Exception
            SplashScreenManager.CloseForm(False)
            MessageBox.Show(ex.Message, "Serviços", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Retorno do Ibge"

    Private Sub PreencherIBGECidade(txtIbge As TextBox, cidade As DataRowView, uf As String)
        ' Sends the second column of the selected city row, together with the UF, to the IBGE
        ' lookup. A Nothing item throws, and the calling handlers then blank the textbox.
        Dim ibge As String = dbNfse.BuscarIBGECidade(cidade.Row.ItemArray(1), uf)

        txtIbge.Text = ibge
    End Sub

#End Region

#Region "Pesquisar"

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        AtivarPainelPesquisar()
    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        ' A failure while reading the focused row is ignored, leaving Dr as Nothing so nothing is
        ' loaded.
        Dim Dr As DataRow = Nothing

        Try
            Dr = GridView1.GetFocusedDataRow()
        Catch ex As Exception
        End Try

        If Dr IsNot Nothing AndAlso Dr.ItemArray.Count > 0 Then
            ' The first column of the focused row is used as the note ID for both queries.
            Dim dtNotas As DataTable = dbNfse.BuscarNotas(Dr.Item(0))
            Dim dtServicos As DataTable = dbNfse.BuscarNfseServicos(Dr.Item(0))

            PreencherDadosNfse(dtNotas, dtServicos)

            ' The tomador document becomes editable once a note is loaded.
            txtTomadorCpfCnpj.ReadOnly = False

            AtivarDesativarPaineis()
            CadSis.BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
            PainelAlteracao.Visible = True
        End If
    End Sub

#End Region

#Region "SelectedIndexChenged"

    Private Sub cboIncidenciaUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboIncidenciaUF.SelectedIndexChanged
        Try
            ' Errors are ignored, for example when the value is not yet a string while the state
            ' list is being bound, or when a state has no cities.
            PreencherCboMunicipios(cboIncidenciaUF, cboIncidenciaCidade, cboIncidenciaUF.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboIncidenciaCidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboIncidenciaCidade.SelectedValueChanged
        Try
            PreencherIBGECidade(txtIncidencia, cboIncidenciaCidade.SelectedItem, cboIncidenciaUF.SelectedValue)
        Catch ex As Exception
            ' Any lookup failure leaves the IBGE field empty rather than showing a code from the
            ' previously selected city.
            txtIncidencia.Text = ""
        End Try
    End Sub

    Private Sub cboPrestacaoUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPrestacaoUF.SelectedIndexChanged
        Try
            PreencherCboMunicipios(cboPrestacaoUF, cboPrestacaoCidade, cboPrestacaoUF.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboPrestacaoCidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboPrestacaoCidade.SelectedValueChanged
        Try
            PreencherIBGECidade(txtPrestacao, cboPrestacaoCidade.SelectedItem, cboPrestacaoUF.SelectedValue)
        Catch ex As Exception
            txtPrestacao.Text = ""
        End Try
    End Sub

#End Region

#Region "Regime de tributação"

    ''' <summary>
    ''' Fixed list with 0 ("OUTROS") last. A regime outside 0–6 matches no entry, and a null column
    ''' fails converting to Integer at the call site.
    ''' </summary>
    Private Sub PreencherCboRegime(cboRegime As ComboBox, regime As Integer)
        Dim items As New List(Of Tuple(Of Integer, String))
        items.Add(Tuple.Create(1, "MICROEMPRESA MUNICIPAL"))
        items.Add(Tuple.Create(2, "ESTIMATIVA"))
        items.Add(Tuple.Create(3, "SOCIEDADE DE PROFISSIONAIS"))
        items.Add(Tuple.Create(4, "COOPERATIVA"))
        items.Add(Tuple.Create(5, "MICROEMPRESÁRIO INDIVIDUAL (MEI)"))
        items.Add(Tuple.Create(6, "MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"))
        items.Add(Tuple.Create(0, "OUTROS"))

        With cboRegime
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = items.ToList
            .DisplayMember = "Item2"
            .ValueMember = "Item1"
        End With

        cboRegime.SelectedValue = regime
    End Sub

#End Region

#Region "Exigibilidade ISS"

    Private Sub PreencherCboExigibilidadeISS(cboExigibilidade As ComboBox, exigibilidade As Integer)
        ' An exigibilidade of 0 is shown as 1 (EXIGÍVEL).
        If exigibilidade = 0 Then exigibilidade = 1

        Dim items As New List(Of Tuple(Of Integer, String))
        items.Add(Tuple.Create(1, "EXIGÍVEL"))
        items.Add(Tuple.Create(2, "NÃO INCIDÊNCIA"))
        items.Add(Tuple.Create(3, "ISENÇÃO"))
        items.Add(Tuple.Create(4, "EXPORTAÇÃO"))
        items.Add(Tuple.Create(5, "IMUNIDADE"))
        items.Add(Tuple.Create(6, "EXIGIBILIDADE SUSPENSA POR DECISÃO JUDICIAL"))
        items.Add(Tuple.Create(7, "EXIGIBILIDADE SUSPENSA POR PROCESSO ADMINISTRATIVO"))

        With cboExigibilidade
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = items.ToList
            .DisplayMember = "Item2"
            .ValueMember = "Item1"
        End With

        cboExigibilidade.SelectedValue = exigibilidade
    End Sub

#End Region

#Region "Combo Sim e Não"

    Private Sub PreencherCboSimNao(combo As ComboBox, selectedValue As Integer)
        Dim items As New List(Of Tuple(Of Integer, String))
        items.Add(Tuple.Create(1, "SIM"))
        items.Add(Tuple.Create(2, "NÃO"))

        With combo
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = items.ToList
            .DisplayMember = "Item2"
            .ValueMember = "Item1"
        End With

        ' Only 1 maps to SIM; every other value, such as 0 or 3, is shown as 2 (NÃO).
        If selectedValue <> 1 Then selectedValue = 2

        combo.SelectedValue = selectedValue
    End Sub

#End Region

#Region "Habilitar Numero de Processo"

    Private Sub HabilitarNumeroProcesso(exigibilidadeISS As Integer, txtNumeroProcesso As TextBox)
        ' The process number is editable only for the two suspended-exigibility codes, 6 and 7.
        ' For all other codes it is disabled, read-only and greyed.
        If exigibilidadeISS = 6 Or exigibilidadeISS = 7 Then
            txtNumeroProcesso.Enabled = True
            txtNumeroProcesso.ReadOnly = False
            txtNumeroProcesso.BackColor = Color.White
        Else
            txtNumeroProcesso.Enabled = False
            txtNumeroProcesso.ReadOnly = True
            txtNumeroProcesso.BackColor = Color.Gainsboro
        End If
    End Sub

#End Region

End Class
