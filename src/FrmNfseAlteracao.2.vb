' Loads a stored service invoice into an editing form and keeps the form's dependent controls in
' step with each other. A double-click on the search grid fetches the invoice and its service
' lines through dbNfse. PreencherDadosNfse then copies the first row into text boxes, date pickers
' and combo boxes, and the form switches from the search panel to the editing panel. Regime,
' exigibility and yes/no combos are bound to fixed lists of integer-code tuples. State and city
' combos cascade: a state change reloads its cities, and a city change writes the value from
' BuscarIBGECidade into a paired text box.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports Arrecadacao.CadSis


Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only row 0 of nota, so the caller must pass a table with at least one row. The order
    ''' of steps matters: cboExigibilidade, cboRetido and cboOptanteSimples are filled before the
    ''' enabling helpers at the end read their SelectedValue, and the prestador block fills
    ''' txtPrestadorDoc before HabilitarAliquota uses it.
    ''' </summary>
    Private Sub PreencherDadosNfse(nota As DataTable, servicos As DataTable)

        'IDENTIFICAÇÃO DA NFS-e
        txtNfseID.Text = nota.Rows(0)("ID")
        txtNfseNum.Text = nota.Rows(0)("NumeroNfs")
        txtNfseNumSubstituida.Text = nota.Rows(0)("NumeroNfsSubstituida")
        txtNfseCodigoVerificacao.Text = nota.Rows(0)("CodigoVerificacao")
        dtpCompetencia.Value = nota.Rows(0)("Competencia")
        ' Competência is shown as a date only, while the emission picker below also keeps the time
        ' of day.
        dtpCompetencia.CustomFormat = "dd/MM/yyyy"
        dtpEmissao.Value = nota.Rows(0)("DataEmissaoNfs")
        dtpEmissao.CustomFormat = "dd/MM/yyyy HH:mm:ss"

        'PRESTADOR
        PreencherDadosPrestador(nota.Rows(0)("PrestadorCpfCnpj"),
                                nota.Rows(0)("PrestadorNomeFantasia"),
                                nota.Rows(0)("PrestadorRazaoSocial"),
                                nota.Rows(0)("PrestadorInscricaoMunicipal"),
                                nota.Rows(0)("PrestadorInscricaoEstadual"),
                                nota.Rows(0)("PrestadorEndereco"),
                                nota.Rows(0)("PrestadorEnderecoNumero"),
                                nota.Rows(0)("PrestadorEnderecoComplemento"),
                                nota.Rows(0)("PrestadorEnderecoBairro"),
                                nota.Rows(0)("PrestadorCidadeNome"),
                                nota.Rows(0)("PrestadorEnderecoUF"),
                                nota.Rows(0)("PrestadorEnderecoCep"),
                                nota.Rows(0)("PrestadorTelefone"),
                                nota.Rows(0)("PrestadorEmail"),
                                nota.Rows(0)("PrestadorEnderecoCidade"))

        'TOMADOR
        PreencherDadosTomador(nota.Rows(0)("TomadorCpfCnpj"),
                              nota.Rows(0)("TomadorRazaoSocial"),
                              nota.Rows(0)("TomadorInscricaoMunicipal"),
                              nota.Rows(0)("TomadorInscricaoEstadual"),
                              nota.Rows(0)("TomadorEndereco"),
                              nota.Rows(0)("TomadorEnderecoNumero"),
                              nota.Rows(0)("TomadorEnderecoComplemento"),
                              nota.Rows(0)("TomadorEnderecoBairro"),
                              nota.Rows(0)("TomadorCidadeNome"),
                              nota.Rows(0)("TomadorEnderecoUF"),
                              nota.Rows(0)("TomadorEnderecoCep"),
                              nota.Rows(0)("TomadorTelefone"),
                              nota.Rows(0)("TomadorEmail"),
                              nota.Rows(0)("TomadorEnderecoCidadeCod"),
                              nota.Rows(0)("TomadorEnderecoCidade"))

        'EXIBILIDADE DO ISS
        PreencherCboExigibilidadeISS(cboExigibilidade, nota.Rows(0)("ExigibilidadeISS"))
        txtNumeroProcesso.Text = nota.Rows(0)("NumeroProcesso")

        'REGIME FISCAL
        PreencherCboRegime(cboRegime, nota.Rows(0)("RegimeEspecialTributacao"))
        PreencherCboSimNao(cboIncentivoFiscal, nota.Rows(0)("IncentivoFiscal"))
        PreencherCboSimNao(cboOptanteSimples, nota.Rows(0)("OptanteSimplesNacional"))

        'INCIDENCIA
        If Not IsDBNull(nota.Rows(0)("MunicipioIncidenciaUF")) Then
            PreencherMunicipios(cboIncidenciaUF, cboIncidenciaCidade, nota.Rows(0)("MunicipioIncidenciaUF"), nota.Rows(0)("MunicipioIncidenciaCod"))
            txtIncidencia.Text = nota.Rows(0)("MunicipioIncidencia")
        Else
            PreencherMunicipios(cboIncidenciaUF, cboIncidenciaCidade, "", 0)
            txtIncidencia.Text = ""
        End If


        'PRESTAÇÃO
        PreencherMunicipios(cboPrestacaoUF, cboPrestacaoCidade, nota.Rows(0)("MunicipioPrestacaoServicoUF"), nota.Rows(0)("MunicipioPrestacaoServicoCod"))
        txtPrestacao.Text = nota.Rows(0)("MunicipioPrestacaoServico")

        ' Takes the exigibility just loaded and the incidence controls filled above, so it must
        ' run after both of those blocks.
        HabilitarMunicipioIncidencia(cboExigibilidade.SelectedValue, cboIncidenciaUF, cboIncidenciaCidade, txtIncidencia)

        'SERVIÇOS PRESTADOS
        PreencherCboCnae(cboCNAE, nota.Rows(0)("PrestadorCodigo"), nota.Rows(0)("CodigoCnae"))
        PreencherCboServicos(cboServico, nota.Rows(0)("PrestadorCpfCnpj"), nota.Rows(0)("ItemListaServico"))

        ' The grid is reloaded from the database by the invoice id, not from the servicos table
        ' passed in.
        PreencherGridServicos(nota.Rows(0)("ID"), grdServicos, grdViewServicos)

        ' Each of the five federal tax bases falls back to ValorServicos when its own base column
        ' is null. For example, with ValorServicos 1000 and BaseCalculoPis null, txtBasePIS shows
        ' 1000; with BaseCalculoPis 800 it shows 800.
        Dim basePIS = nota.Rows(0)("ValorServicos")
        If Not IsDBNull(nota.Rows(0)("BaseCalculoPis")) Then
            basePIS = nota.Rows(0)("BaseCalculoPis")
        End If
        Dim baseCOFINS = nota.Rows(0)("ValorServicos")
        If Not IsDBNull(nota.Rows(0)("BaseCalculoCofins")) Then
            baseCOFINS = nota.Rows(0)("BaseCalculoCofins")
        End If
        Dim baseINSS = nota.Rows(0)("ValorServicos")
        If Not IsDBNull(nota.Rows(0)("BaseCalculoInss")) Then
            baseINSS = nota.Rows(0)("BaseCalculoInss")
        End If
        Dim baseIR = nota.Rows(0)("ValorServicos")
        If Not IsDBNull(nota.Rows(0)("BaseCalculoIr")) Then
            baseIR = nota.Rows(0)("BaseCalculoIr")
        End If
        Dim baseCSLL = nota.Rows(0)("ValorServicos")
        If Not IsDBNull(nota.Rows(0)("BaseCalculoCsll")) Then
            baseCSLL = nota.Rows(0)("BaseCalculoCsll")
        End If

        ' Rates and tax values are displayed as stored and are not recomputed from the bases here.
        txtBasePIS.Text = basePIS
        txtAliquotaPIS.Text = nota.Rows(0)("AliquotaPis")
        txtValorPIS.Text = nota.Rows(0)("ValorPis")
        txtBaseCOFINS.Text = baseCOFINS
        txtAliquotaCOFINS.Text = nota.Rows(0)("AliquotaCofins")
        txtValorCOFINS.Text = nota.Rows(0)("ValorCofins")
        txtBaseINSS.Text = baseINSS
        txtAliquotaINSS.Text = nota.Rows(0)("AliquotaInss")
        txtValorINSS.Text = nota.Rows(0)("ValorInss")
        txtBaseIR.Text = baseIR
        txtAliquotaIR.Text = nota.Rows(0)("AliquotaIr")
        txtValorIR.Text = nota.Rows(0)("ValorIr")
        txtBaseCSLL.Text = baseCSLL
        txtAliquotaCSLL.Text = nota.Rows(0)("AliquotaCsll")
        txtValorCSLL.Text = nota.Rows(0)("ValorCsll")

        'RETENÇÕES E DEDUÇÕES
        txtDescontoCondicionado.Text = nota.Rows(0)("DescontoCondicionado")
        txtDescontoIncondicionado.Text = nota.Rows(0)("DescontoIncondicionado")
        txtOutrasRetencoes.Text = nota.Rows(0)("OutrasRetencoes")
        txtValorDeducoes.Text = nota.Rows(0)("ValorDeducoes")

        'VALORES
        txtValorServicos.Text = nota.Rows(0)("ValorServicos")
        txtBaseCalculo.Text = nota.Rows(0)("BaseCalculo")
        txtAliquota.Text = nota.Rows(0)("AliquotaServicos")
        txtValorISS.Text = nota.Rows(0)("ValorIss")
        PreencherCboSimNao(cboRetido, nota.Rows(0)("IssRetido"))
        txtValorISSRetido.Text = nota.Rows(0)("ValorIssRetido")
        txtValorRecolher.Text = nota.Rows(0)("ValorRecolher")
        txtValorTributos.Text = nota.Rows(0)("ValorTotalTributos")
        txtValorLiquido.Text = nota.Rows(0)("ValorLiquidoNfs")

        'OBRA
        txtCodigoObra.Text = nota.Rows(0)("CodigoObra")
        txtArt.Text = nota.Rows(0)("Art")

        'INFORMAÇÕES ADICIONAIS
        txtInformacoesAdicionais.Text = nota.Rows(0)("OutrasInformacoes")

        'habilitação de painéis
        HabilitarNumeroProcesso(cboExigibilidade.SelectedValue, txtNumeroProcesso)
        ' municipioGerador is a form-level value that this method does not assign, so it must
        ' already hold the right municipality before the invoice is loaded.
        HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, cboExigibilidade.SelectedValue, cboRetido.SelectedValue, cboOptanteSimples.SelectedValue, municipioGerador, txtIncidencia.Text, cboServico.SelectedValue)

    End Sub

    ''' <summary>
    ''' Binds every state. With a non-empty state, it selects that state and binds the state's
    ''' cities, then picks the city whose CidadeId equals cidadeSelecionada. Selecting the state can
    ''' raise the combo's SelectedIndexChanged handler, which rebinds the cities once more before
    ''' this method rebinds them and sets the wanted city.
    ''' </summary>
    Private Sub PreencherMunicipios(cboEstados As ComboBox, cboCidades As ComboBox, estadoSelecionado As String, cidadeSelecionada As Integer)
        Dim estados = dbNfse.BuscarEstados()
        cboEstados.DataSource = estados.DefaultView
        cboEstados.ValueMember = "EstadoSigla"
        cboEstados.DisplayMember = "EstadoSigla"
        If estadoSelecionado <> "" Then
            cboEstados.SelectedValue = estadoSelecionado
            Dim cidades = dbNfse.BuscarCidades(estadoSelecionado)
            cboCidades.DataSource = cidades.DefaultView
            cboCidades.ValueMember = "CidadeId"
            cboCidades.DisplayMember = "CidNome"
            If cidadeSelecionada <> 0 Then
                cboCidades.SelectedValue = cidadeSelecionada
            Else
                ' With city 0, the first row of the list is chosen; a state with no cities
                ' throws here.
                cboCidades.SelectedIndex = 0
            End If
        Else
            ' -1 matches no state abbreviation, so the state combo ends with nothing selected and
            ' the city combo keeps its previous binding.
            cboEstados.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Used by the state-change handlers. Unlike PreencherMunicipios, it always selects the first
    ''' city of the new list, which in turn raises the city handler that refreshes the code box.
    ''' </summary>
    Private Sub PreencherCboMunicipios(cboEstados As ComboBox, cboCidades As ComboBox, estadoSelecionado As String)
        cboEstados.SelectedValue = estadoSelecionado
        Dim cidades = dbNfse.BuscarCidades(estadoSelecionado)
        cboCidades.DataSource = cidades.DefaultView
        cboCidades.ValueMember = "CidadeId"
        cboCidades.DisplayMember = "CidNome"
        cboCidades.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The stored CNAE is left-padded with zeros to seven characters to match the VALUE column, so
    ''' "123456" is looked up as "0123456".
    ''' </summary>
    Private Sub PreencherCboCnae(cboCnaes As ComboBox, cadastro As Double, cnaeSelecionado As String)
        Dim cnaes = dbNfse.BuscarCnaes(cadastro, cnaeSelecionado)
        cboCnaes.DataSource = cnaes.DefaultView
        cboCnaes.ValueMember = "VALUE"
        cboCnaes.DisplayMember = "TEXT"
        cboCnaes.SelectedValue = cnaeSelecionado.PadLeft(7, "0"c)
    End Sub

    Private Sub PreencherCboServicos(cboServicos As ComboBox, prestadorCpfCnpj As String, servicoSelecionado As String)
        ' servicoSelecionado is converted with CInt for the lookup, so it must be numeric text.
        ' The combo is then matched against SubItemLista using the original string.
        Dim servicos = dbNfse.BuscarServicos(prestadorCpfCnpj, CInt(servicoSelecionado))

        cboServicos.DataSource = servicos
        cboServicos.ValueMember = "SubItemLista"
        cboServicos.DisplayMember = "DescItemLista"
        cboServicos.SelectedValue = servicoSelecionado
    End Sub

    ''' <summary>
    ''' Delete clears the state and unbinds the city list. The code box is left as is until the city
    ''' handler or a later edit changes it.
    ''' </summary>
    Private Sub cboIncidenciaUF_KeyUp(sender As Object, e As KeyEventArgs) Handles cboIncidenciaUF.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboIncidenciaUF.SelectedIndex = -1
            cboIncidenciaCidade.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Delete clears only the city and its code box, and keeps the state selected.
    ''' </summary>
    Private Sub cboIncidenciaCidade_KeyUp(sender As Object, e As KeyEventArgs) Handles cboIncidenciaCidade.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboIncidenciaCidade.SelectedIndex = -1
            txtIncidencia.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Delete leaves the CNAE combo with no selection, so later readers of SelectedValue get
    ''' nothing.
    ''' </summary>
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

    ''' <summary>
    ''' cboRetido is a DropDownList combo, so Delete is the only way to clear it from the keyboard.
    ''' </summary>
    Private Sub cboRetido_KeyUp(sender As Object, e As KeyEventArgs) Handles cboRetido.KeyUp
        If e.KeyCode = Keys.Delete Then
            cboRetido.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Shows a loading splash, binds the service lines, then remaps the view's first five columns
    ''' by position. The view must already contain at least five columns in the order ID,
    ''' Discriminacao, ValorUnitario, Quantidade, ValorTotal. The "C" format shows both money
    ''' columns in the current culture's currency.
    ''' </summary>
    Private Sub PreencherGridServicos(idNfse As Integer, grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try

            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            ' DoEvents lets the splash paint before the blocking database call.
            Application.DoEvents()

            Dim servicos = dbNfse.BuscarNfseServicos(idNfse)
            grid.DataSource = servicos
            grid1.Columns(0).FieldName = "ID"
            grid1.Columns(0).Visible = False
            grid1.Columns(1).FieldName = "Discriminacao"
            grid1.Columns(1).OptionsColumn.AllowEdit = False
            grid1.Columns(2).FieldName = "ValorUnitario"
            grid1.Columns(2).OptionsColumn.AllowEdit = False
            grid1.Columns(2).DisplayFormat.FormatType = FormatType.Numeric
            grid1.Columns(2).DisplayFormat.FormatString = "C"
            grid1.Columns(3).FieldName = "Quantidade"
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            grid1.Columns(4).FieldName = "ValorTotal"
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(4).DisplayFormat.FormatType = FormatType.Numeric
            grid1.Columns(4).DisplayFormat.FormatString = "C"

            Application.DoEvents()
            SplashScreenManager.CloseForm()

        Catch ex As Exception
            ' CloseForm(False) closes the splash without throwing if it never opened, so the error
            ' message still shows.
            SplashScreenManager.CloseForm(False)
            MessageBox.Show("Erro ao carregar os serviços da NFS-e: " & ex.Message, "NFS-e", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub PreencherIBGECidade(txtIbge As TextBox, cidade As DataRowView, uf As String)
        ' Passes the value at position 1 of the selected city row, so the column order returned by
        ' BuscarCidades decides what is looked up.
        Dim ibge = dbNfse.BuscarIBGECidade(cidade.Row.ItemArray(1), uf)
        txtIbge.Text = ibge
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        AtivarPainelPesquisar()
    End Sub

    Private Sub PreencherCboRegime(cboRegime As ComboBox, regime As Integer)
        ' 0 ("OUTROS") is listed last but is still matched by value. A stored regime outside 0 to
        ' 6 leaves the combo without a selection.
        Dim linhas As New List(Of Tuple(Of Integer, String)) From {
            Tuple.Create(1, "MICROEMPRESA MUNICIPAL"),
            Tuple.Create(2, "ESTIMATIVA"),
            Tuple.Create(3, "SOCIEDADE DE PROFISSIONAIS"),
            Tuple.Create(4, "COOPERATIVA"),
            Tuple.Create(5, "MICROEMPRESÁRIO INDIVIDUAL (MEI)"),
            Tuple.Create(6, "MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"),
            Tuple.Create(0, "OUTROS")
        }
        With cboRegime
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = linhas.ToList
            .DisplayMember = "Item2"
            .ValueMember = "Item1"
        End With
        cboRegime.SelectedValue = regime
    End Sub

    Private Sub PreencherCboExigibilidadeISS(cboExigibilidade As ComboBox, exigibilidade As Integer)
        ' A stored exigibility of 0 is shown as 1, "EXIGÍVEL", so a blank value defaults to the
        ' taxable case.
        If exigibilidade = 0 Then
            exigibilidade = 1
        End If

        Dim linhas As New List(Of Tuple(Of Integer, String)) From {
            Tuple.Create(1, "EXIGÍVEL"),
            Tuple.Create(2, "NÃO INCIDÊNCIA"),
            Tuple.Create(3, "ISENÇÃO"),
            Tuple.Create(4, "EXPORTAÇÃO"),
            Tuple.Create(5, "IMUNIDADE"),
            Tuple.Create(6, "EXIGIBILIDADE SUSPENSA POR DECISÃO JUDICIAL"),
            Tuple.Create(7, "EXIGIBILIDADE SUSPENSA POR PROCESSO ADMINISTRATIVO")
        }
        With cboExigibilidade
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = linhas.ToList
            .DisplayMember = "Item2"
            .ValueMember = "Item1"
        End With
        cboExigibilidade.SelectedValue = exigibilidade
    End Sub

    Private Sub PreencherCboSimNao(combo As ComboBox, selectedValue As Integer)
        Dim opcoes As New List(Of Tuple(Of Integer, String)) From {
            Tuple.Create(1, "SIM"),
            Tuple.Create(2, "NÃO")
        }
        With combo
            .DropDownStyle = ComboBoxStyle.DropDownList
            .DataSource = opcoes.ToList
            .DisplayMember = "Item2"
            .ValueMember = "Item1"
        End With
        ' Any value other than 1 is shown as 2. For example, 0 or 3 both display "NÃO".
        If selectedValue <> 1 Then
            selectedValue = 2
        End If
        combo.SelectedValue = selectedValue
    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        Dim drv As DataRow
        Try
            drv = GridView1.GetFocusedDataRow()
        Catch ex As Exception
        End Try
        ' Column 0 of the focused row is the invoice id, which is used for both lookups. Without a
        ' focused row, nothing happens.
        Dim nr As Integer = If(drv Is Nothing, 0, drv.ItemArray().Count)
        If nr > 0 Then
            Dim nota = dbNfse.BuscarNotas(drv(0))
            Dim servicos = dbNfse.BuscarNfseServicos(drv(0))
            PreencherDadosNfse(nota, servicos)
            ' The tomador document stays editable after loading, and the panels switch only after
            ' the data is filled.
            txtTomadorCpfCnpj.ReadOnly = False
            AtivarDesativarPaineis()
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
            PainelAlteracao.Visible = True
        End If

    End Sub

    Private Sub cboIncidenciaUF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboIncidenciaUF.SelectedIndexChanged
        ' Any failure, such as a state with no cities, is ignored, and the city list keeps
        ' whatever binding it had reached.
        Try
            PreencherCboMunicipios(cboIncidenciaUF, cboIncidenciaCidade, cboIncidenciaUF.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cboIncidenciaCidade_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboIncidenciaCidade.SelectedValueChanged
        Try
            ' Fires on every city change, including rebinding. When the selection is cleared,
            ' SelectedItem is Nothing, the lookup fails and the code box is blanked.
            PreencherIBGECidade(txtIncidencia, cboIncidenciaCidade.SelectedItem, cboIncidenciaUF.SelectedValue)
        Catch ex As Exception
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

    Private Sub HabilitarNumeroProcesso(exigibilidadeISS As Integer, txtNumeroProcesso As TextBox)
        ' Codes 6 and 7 are the two suspended-exigibility entries from
        ' PreencherCboExigibilidadeISS. Only these unlock the process number. Every other code
        ' greys it out and makes it read-only.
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

End Class
