' Drives the editing, record navigation, fiscal-data refresh and input filtering of the NFS-e
' alteration form. Fiscal values read from the provider's registry row are turned into "code-text"
' strings and shown beside the invoice's current combo values in a panel. When the user applies
' them, the leading codes become the new combo selections, and the number-of-process,
' incidence-municipality, rate and amount-due controls are recomputed in that order. Navigation
' buttons ask dbNfse for a neighbouring invoice ID and reload the form from its invoice and
' service tables. LimparForm and the toolbar helpers in CadSis move the form between search and
' edit modes.
Imports Arrecadacao.ArquivosR2
Imports Arrecadacao.GERAIS
Imports RestSharp
Imports RestSharp.Authenticators
Imports Newtonsoft.Json
Imports System.Xml.Serialization
Imports System.Net.Sockets
Imports Arrecadacao.ArquivosR2.WSiss
Imports Arrecadacao.ArquivosR2.WSissReciproca
Imports System.ServiceModel
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports System.Drawing.Printing
Imports Stimulsoft.Report
Imports System.Data.SqlClient
Imports DevExpress.XtraCharts

Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compares the registry's fiscal data for the provider document with the invoice's current
    ''' settings and shows both in a panel. Only the first returned row is read; when the table has
    ''' no rows, a message is shown instead. Nothing is applied here; btnAtualizarDadosFiscaisPnl applies it.
    ''' </summary>
    Private Sub btnAtualizarDadosFiscais_Click_1(sender As Object, e As EventArgs) Handles btnAtualizarDadosFiscais.Click
        ' The lookup is keyed on the provider document as typed in the form, so an empty or
        ' mistyped document simply yields the "not found" message below.
        Dim tabelaFiscais As DataTable = dbNfse.BuscarDadosFiscais(txtPrestadorDoc.Text)
        If tabelaFiscais.Rows.Count = 0 Then
            MsgBox("Dados fiscais não encontrados para o prestador", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Starts from "0-OUTROS" so a NULL or unrecognised regime still produces a valid
        ' "code-text" label; the text is upper-cased before matching, so "microempresa municipal"
        ' becomes "1-MICROEMPRESA MUNICIPAL".
        Dim valor_regime As String = "0-OUTROS"
        If Not IsDBNull(tabelaFiscais.Rows(0).Item("regime")) Then
            Select Case tabelaFiscais.Rows(0).Item("regime").ToString.ToUpper
                Case "SIMPLES NACIONAL"
                    valor_regime = "0-OUTROS"
                Case "FIXO ANUAL"
                    valor_regime = "1-MICROEMPRESA MUNICIPAL"
                Case "AUTONOMO"
                    valor_regime = "2-ESTIMATIVA"
                Case "MICROEMPRESA MUNICIPAL"
                    valor_regime = "1-MICROEMPRESA MUNICIPAL"
                Case "ESTIMATIVA"
                    valor_regime = "2-ESTIMATIVA"
                Case "SOCIEDADE DE PROFISSIONAIS"
                    valor_regime = "3-SOCIEDADE DE PROFISSIONAIS"
                Case "COOPERATIVA"
                    valor_regime = "4-COOPERATIVA"
                Case "MEI"
                    valor_regime = "5-MICROEMPRESÁRIO INDIVIDUAL (MEI)"
                ' Both the accented and unaccented spellings of this regime map to code 6, so
                ' either form stored in the registry is recognised.
                Case "MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"
                    valor_regime = "6-MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"
                Case "MICROEMPRESARIO E EMPRESA DE PEQUENO PORTE (ME EPP)"
                    valor_regime = "6-MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"
                Case Else
                    valor_regime = "0-OUTROS"
            End Select
        End If
        ' Defaults to code 1 when the column is NULL; the Select compares the raw column value
        ' numerically, so only 1 to 7 pick a specific label and any other number falls back to
        ' "1-EXIGÍVEL".
        Dim valor_exigibilidade As String = "1-EXIGÍVEL"
        If Not IsDBNull(tabelaFiscais.Rows(0).Item("exigibilidade_iss")) Then
            Select Case tabelaFiscais.Rows(0).Item("exigibilidade_iss")
                Case 1
                    valor_exigibilidade = "1-EXIGÍVEL"
                Case 2
                    valor_exigibilidade = "2-NÃO INCIDÊNCIA"
                Case 3
                    valor_exigibilidade = "3-ISENÇÃO"
                Case 4
                    valor_exigibilidade = "4-EXPORTAÇÃO"
                Case 5
                    valor_exigibilidade = "5-IMUNIDADE"
                Case 6
                    valor_exigibilidade = "6-EXIGIBILIDADE SUSPENSA POR DECISÃO JUDICIAL"
                Case 7
                    valor_exigibilidade = "7-EXIGIBILIDADE SUSPENSA POR PROCESSO ADMINISTRATIVO"
                Case Else
                    valor_exigibilidade = "1-EXIGÍVEL"
            End Select
        End If

        ' Only an "S" (either case) marks the provider as a Simples Nacional opter; NULL or any
        ' other value leaves "2-NÃO".
        Dim valor_optanteSimples As String = "2-NÃO"
        If Not IsDBNull(tabelaFiscais.Rows(0).Item("optante_simples")) Then
            If tabelaFiscais.Rows(0).Item("optante_simples").ToString.ToUpper = "S" Then
                valor_optanteSimples = "1-SIM"
            End If
        End If

        ' The invoice side is rebuilt from each combo's selected item as Item1 & "-" & Item2,
        ' giving the same "code-text" shape as the registry side so the two columns of the panel
        ' can be compared directly.
        PreencherAtualizacaoDadosFiscaisNfse(cboExigibilidade.SelectedItem.Item1.ToString & "-" & cboExigibilidade.SelectedItem.Item2.ToString,
                                             cboRegime.SelectedItem.Item1.ToString & "-" & cboRegime.SelectedItem.Item2.ToString,
                                             cboOptanteSimples.SelectedItem.Item1.ToString & "-" & cboOptanteSimples.SelectedItem.Item2.ToString)
        PreencherAtualizacaoDadosFiscaisCadastro(valor_exigibilidade, valor_regime, valor_optanteSimples)

        pnlAtualizarDadosFiscais.Visible = True
    End Sub
    Private Sub btnFecharDadosFiscais_Click(sender As Object, e As EventArgs) Handles btnFecharDadosFiscais.Click
        pnlAtualizarDadosFiscais.Visible = False
    End Sub
    Private Sub btnAtualizarDadosFiscaisPnl_Click(sender As Object, e As EventArgs) Handles btnAtualizarDadosFiscaisPnl.Click
        ' Each label's text up to the first hyphen is taken as the code and converted implicitly
        ' to the Integer parameter, so "3-ISENÇÃO" selects value 3; the label must therefore begin
        ' with a number.
        PreencherDadosFiscais(lblCadExigibilidade.Text.Split("-")(0), lblCadRegime.Text.Split("-")(0), lblCadOptanteSimples.Text.Split("-")(0))

        ' Runs after the combos change because both helpers read the newly selected exigibility to
        ' decide whether the process number and incidence municipality fields are enabled.
        HabilitarNumeroProcesso(cboExigibilidade.SelectedValue, txtNumeroProcesso)
        HabilitarMunicipioIncidencia(cboExigibilidade.SelectedValue, cboIncidenciaUF, cboIncidenciaCidade, txtIncidencia)
        ' The rate and amount due are recalculated only when a service list is loaded, since both
        ' helpers take the selected service or derived ISS values.
        If cboServico.Items.Count > 0 Then
            ' An empty incidence field is passed as Nothing rather than an empty string, so the
            ' rate and amount-due helpers receive no incidence municipality.
            If txtIncidencia.Text = "" Then
                HabilitarAliquota(txtAliquota,
                              txtPrestadorDoc.Text,
                              cboExigibilidade.SelectedValue,
                              cboRetido.SelectedValue,
                              cboOptanteSimples.SelectedValue,
                              municipioGerador,
                              Nothing,
                              cboServico.SelectedValue)


                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido,
                             cboExigibilidade.SelectedValue,
                             municipioGerador,
                             cboRegime.SelectedValue,
                             cboOptanteSimples.SelectedValue,
                             txtValorISS.Text,
                             cboRetido.SelectedValue,
                             Nothing)

            Else
                HabilitarAliquota(txtAliquota,
                          txtPrestadorDoc.Text,
                          cboExigibilidade.SelectedValue,
                          cboRetido.SelectedValue,
                          cboOptanteSimples.SelectedValue,
                          municipioGerador,
                          txtIncidencia.Text,
                          cboServico.SelectedValue)


                CalcularValorRecolher(txtValorRecolher, txtValorISSRetido,
                             cboExigibilidade.SelectedValue,
                             municipioGerador,
                             cboRegime.SelectedValue,
                             cboOptanteSimples.SelectedValue,
                             txtValorISS.Text,
                             cboRetido.SelectedValue,
                             txtIncidencia.Text)

            End If
        End If


        ' The panel is hidden only after the new values have been applied and recomputed.
        pnlAtualizarDadosFiscais.Visible = False
    End Sub
    ''' <summary>
    ''' Sets the three fiscal combos by their bound values; callers pass the numeric codes parsed
    ''' from the "code-text" labels.
    ''' </summary>
    Private Sub PreencherDadosFiscais(exigibilidadeIss As Integer, regime As Integer, optanteSimples As Integer)
        cboExigibilidade.SelectedValue = exigibilidadeIss
        cboRegime.SelectedValue = regime
        cboOptanteSimples.SelectedValue = optanteSimples


    End Sub

    ''' <summary>
    ''' Editing needs a loaded invoice, detected by a non-empty invoice number.
    ''' </summary>
    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If txtNfseNum.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If
        ' The taker's CPF/CNPJ is locked while editing, before the panels and toolbar switch to
        ' edit mode.
        txtTomadorCpfCnpj.ReadOnly = True
        AtivarDesativarPaineis()

        CadSis.BotaoNovoAlterar(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' Each key is turned into its character code and passed to ValidaTextBox.SoNumeros; a result
    ''' that converts to zero marks the key as handled, so it never reaches the text box. The
    ''' handlers below repeat this filter for every tax base, rate, discount and deduction box.
    ''' </summary>
    Private Sub txtBasePIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBasePIS.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAliquotaPIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaPIS.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBaseCOFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCOFINS.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAliquotaCOFINS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaCOFINS.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBaseINSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseINSS.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAliquotaINSS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaINSS.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBaseIR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseIR.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAliquotaIR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaIR.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtBaseCSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBaseCSLL.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAliquotaCSLL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquotaCSLL.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescontoIncondicionado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescontoIncondicionado.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDescontoCondicionado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDescontoCondicionado.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtOutrasRetencoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOutrasRetencoes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtValorDeducoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorDeducoes.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
        If Number = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The filter applies only while the rate box is editable; when it is read-only the key is left
    ''' to the box itself.
    ''' </summary>
    Private Sub txtAliquota_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAliquota.KeyPress
        If txtAliquota.ReadOnly = False Then
            Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
            Dim Number As Integer = CInt(ValidaTextBox.SoNumeros(KeyAscii))
            If Number = 0 Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns every field of the form to an empty state, used when cancelling an edit.
    ''' </summary>
    Private Sub LimparForm()

        txtNfseNum.Text = ""
        txtNfseNumSubstituida.Text = ""
        txtNfseCodigoVerificacao.Text = ""

        ' The date pickers keep a valid value (now) but a blank custom format, so they look empty
        ' without holding an invalid date.
        dtpCompetencia.Value = System.DateTime.Now
        dtpCompetencia.Format = DateTimePickerFormat.Custom
        dtpCompetencia.CustomFormat = " "

        dtpEmissao.Value = System.DateTime.Now
        dtpEmissao.Format = DateTimePickerFormat.Custom
        dtpEmissao.CustomFormat = " "

        'Dados do Prestador
        txtPrestadorDoc.Text = ""
        txtPrestadorNomeFantasia.Text = ""
        txtPrestadorRazaoSocial.Text = ""
        txtPrestadorInscricaoMunicipal.Text = ""
        txtPrestadorInscricaoEstadual.Text = ""
        txtPrestadorLogradouro.Text = ""
        txtPrestadorNumero.Text = ""
        txtPrestadorComplemento.Text = ""
        txtPrestadorBairro.Text = ""
        txtPrestadorCidade.Text = ""
        txtPrestadorCep.Text = ""
        txtPrestadorTelefone.Text = ""
        txtPrestadorEmail.Text = ""

        'Dados Tomador 
        txtTomadorCpfCnpj.Text = ""
        txtTomadorRazaoSocial.Text = ""
        txtTomadorInscricaoMunicipal.Text = ""
        txtTomadorInscricaoEstadual.Text = ""
        txtTomadorLogradouro.Text = ""
        txtTomadorNumero.Text = ""
        txtTomadorComplemento.Text = ""
        txtTomadorBairro.Text = ""
        txtTomadorCidade.Text = ""
        txtTomadorCep.Text = ""
        txtTomadorTelefone.Text = ""
        txtTomadorEmail.Text = ""
        ' Also resets the stored copy of the taker's CPF/CNPJ, so a later record does not compare
        ' against a stale document.
        tomadorCpfCnpjDb = ""

        'Dados Fiscais 
        cboExigibilidade.DataSource = Nothing
        txtNumeroProcesso.Text = ""
        cboRegime.DataSource = Nothing
        cboIncentivoFiscal.DataSource = Nothing
        cboOptanteSimples.DataSource = Nothing
        cboIncidenciaCidade.DataSource = Nothing
        cboIncidenciaUF.DataSource = Nothing
        txtIncidencia.Text = ""
        cboPrestacaoCidade.DataSource = Nothing
        cboPrestacaoUF.DataSource = Nothing
        txtPrestacao.Text = ""

        'Serviço 
        cboCNAE.DataSource = Nothing
        cboServico.DataSource = Nothing
        ' Removing the grid columns means a later call to TravarGridServicos or
        ' DestravarGridServicos finds no columns at indexes 1 to 4 and its exception is swallowed.
        grdViewServicos.Columns.Clear()

        'Impostos
        txtBasePIS.Text = ""
        txtAliquotaPIS.Text = ""
        txtValorPIS.Text = ""
        txtBaseCOFINS.Text = ""
        txtAliquotaCOFINS.Text = ""
        txtValorCOFINS.Text = ""
        txtBaseINSS.Text = ""
        txtAliquotaINSS.Text = ""
        txtValorINSS.Text = ""
        txtBaseIR.Text = ""
        txtAliquotaIR.Text = ""
        txtValorIR.Text = ""
        txtBaseCSLL.Text = ""
        txtAliquotaCSLL.Text = ""
        txtValorCSLL.Text = ""
        txtDescontoCondicionado.Text = ""
        txtDescontoIncondicionado.Text = ""
        txtOutrasRetencoes.Text = ""
        txtValorDeducoes.Text = ""
        txtValorServicos.Text = ""
        txtBaseCalculo.Text = ""
        txtAliquota.Text = ""
        txtValorISS.Text = ""
        cboRetido.DataSource = Nothing
        txtValorISSRetido.Text = ""
        txtValorRecolher.Text = ""
        txtValorTributos.Text = ""
        txtValorLiquido.Text = ""

        'Construção Civil
        txtCodigoObra.Text = ""
        txtArt.Text = ""

        'Informações Adicionais:
        txtInformacoesAdicionais.Text = ""

    End Sub
    ''' <summary>
    ''' Cancelling clears the form first, then toggles the panels and returns the toolbar to search
    ''' mode.
    ''' </summary>
    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        LimparForm()
        AtivarDesativarPaineis()
        CadSis.BotaoPesquisa(ToolBotoes, Frame)
    End Sub
    ''' <summary>
    ''' Makes service grid columns 1 to 4 editable; column 0 is never changed. Any exception, such
    ''' as the columns not existing yet, is caught and ignored.
    ''' </summary>
    Private Sub DestravarGridServicos()
        Try

            grdViewServicos.Columns(1).OptionsColumn.AllowEdit = True
            grdViewServicos.Columns(2).OptionsColumn.AllowEdit = True
            grdViewServicos.Columns(3).OptionsColumn.AllowEdit = True
            grdViewServicos.Columns(4).OptionsColumn.AllowEdit = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mirror of DestravarGridServicos: makes columns 1 to 4 read-only, with errors caught and
    ''' ignored.
    ''' </summary>
    Private Sub TravarGridServicos()
        Try

            grdViewServicos.Columns(1).OptionsColumn.AllowEdit = False
            grdViewServicos.Columns(2).OptionsColumn.AllowEdit = False
            grdViewServicos.Columns(3).OptionsColumn.AllowEdit = False
            grdViewServicos.Columns(4).OptionsColumn.AllowEdit = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Navigation needs a loaded invoice, checked through the ID box; the first record is looked up
    ''' by provider document alone.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        If txtNfseID.Text = "" Then Exit Sub
        Dim nfse_id As Integer = dbNfse.MovePrimeiro(txtPrestadorDoc.Text)
        ' A positive ID means a record was found; the invoice row and its services are then loaded
        ' and passed together to PreencherDadosNfse.
        If nfse_id > 0 Then
            Dim notas As DataTable = dbNfse.BuscarNotas(nfse_id)
            Dim servicos As DataTable = dbNfse.BuscarNfseServicos(nfse_id)
            PreencherDadosNfse(notas, servicos)
        Else
            MsgBox("Nenhum registro encontrado", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        If txtNfseID.Text = "" Then Exit Sub
        ' The previous record is found from the current invoice ID together with the provider
        ' document.
        Dim nfse_id As Integer = dbNfse.MoveAnterior(txtNfseID.Text, txtPrestadorDoc.Text)
        If nfse_id > 0 Then
            Dim notas As DataTable = dbNfse.BuscarNotas(nfse_id)
            Dim servicos As DataTable = dbNfse.BuscarNfseServicos(nfse_id)
            PreencherDadosNfse(notas, servicos)
        Else
            MsgBox("Nenhum registro encontrado", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If txtNfseID.Text = "" Then Exit Sub
        ' The next record is found from the current invoice ID together with the provider
        ' document, mirroring the previous-record lookup.
        Dim nfse_id As Integer = dbNfse.MoveProximo(txtNfseID.Text, txtPrestadorDoc.Text)
        If nfse_id > 0 Then
            Dim notas As DataTable = dbNfse.BuscarNotas(nfse_id)
            Dim servicos As DataTable = dbNfse.BuscarNfseServicos(nfse_id)
            PreencherDadosNfse(notas, servicos)
        Else
            MsgBox("Nenhum registro encontrado", MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        If txtNfseID.Text = "" Then Exit Sub
        ' The last record, like the first, is looked up by provider document alone.
        Dim nfse_id As Integer = dbNfse.MoveUltimo(txtPrestadorDoc.Text)
        If nfse_id > 0 Then
            Dim notas As DataTable = dbNfse.BuscarNotas(nfse_id)
            Dim servicos As DataTable = dbNfse.BuscarNfseServicos(nfse_id)
            PreencherDadosNfse(notas, servicos)
        Else
            MsgBox("Nenhum registro encontrado", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Checks the location fields before saving; with no declared return type it returns a boxed
    ''' Boolean, True only when both checks pass.
    ''' </summary>
    Private Function ValidarPost()
        ' The incidence municipality is required only while its UF combo is enabled; because this
        ' is checked first, the user sees one message at a time and is sent to the second tab with
        ' focus on the combo to fix.
        If cboIncidenciaUF.Enabled And txtIncidencia.Text = "" Then
            MsgBox("Selecione o município de incidência", MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage2
            cboIncidenciaUF.Select()
            Return False
        ElseIf txtPrestacao.Text = "" Then
            MsgBox("Selecione o município de prestação do serviço", MsgBoxStyle.Critical)
            TcAlteracao.SelectedTab = TabPage2
            cboPrestacaoUF.Select()
            Return False
        Else
            Return True
        End If
    End Function

End Class
