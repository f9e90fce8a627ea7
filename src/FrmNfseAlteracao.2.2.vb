' Drives a form with two panels: a search panel that filters notes by provider CPF/CNPJ,
' verification code and note number, and an alteration panel whose frames are locked or unlocked
' as the user switches between them. The provider text box and provider combo keep each other in
' sync. ValidarFormulario must pass before PreencherGridNotas queries dbNfse and binds the result
' to the grid. On load the provider list and the generating municipality's IBGE code are read from
' dbNfse, and that code is later passed to HabilitarAliquota. txtTomadorCpfCnpj.ReadOnly doubles
' as the mode flag that AtivarDesativarPaineis reads, so AtivarPainelPesquisar sets it before
' calling that method.
Imports Arrecadacao.Utilitarios
Imports System.Linq
Imports RestSharp
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.PowerPacks
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraGrid.Views.Grid
Imports Arrecadacao.FuncoesNfseJson
Imports Arrecadacao.NotaFiscal
Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    '================================================================================
    '============================= Form Pesquisar ===================================
    '================================================================================

    Private Sub TxtPrestadorCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPrestadorCpfCnpj.KeyPress, TxtNumNfse.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Any keystroke for which SoNumeros returns 0 is swallowed through Handled. The same
        ' handler serves both the CPF/CNPJ box and the note-number box.
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub LimparCamposPesquisa()
        ' Clearing the text box also fires its TextChanged handler, which resets the combo; the
        ' explicit reset below does the same even if that handler changes.
        TxtPrestadorCpfCnpj.Clear()
        CboPrestadores.SelectedValue = -1
        TxtCodigoVerificacao.Clear()
        TxtNumNfse.Clear()

        ' Both DataMember and DataSource are cleared so the grid keeps no rows from the previous
        ' search.
        GridConsulta.DataMember = Nothing
        GridConsulta.DataSource = Nothing
    End Sub

    '#### COMBO BOX ####

    Private Sub PreencherCboPrestadores()
        Dim dtPrestadores As DataTable = dbNfse.BuscarPrestadores()
        ' Providers bind by cpfcnpj, so every SelectedValue assignment in the form compares
        ' against CPF/CNPJ strings; -1 is used as a value that leaves nothing selected.
        CboPrestadores.DataSource = dtPrestadores.DefaultView
        CboPrestadores.ValueMember = "cpfcnpj"
        CboPrestadores.DisplayMember = "razaosocial"
        CboPrestadores.SelectedValue = -1
    End Sub

    Private Sub TxtPrestadorCpfCnpj_Leave(sender As Object, e As EventArgs) Handles TxtPrestadorCpfCnpj.Leave
        ' Runs only when the box has text; an empty box has already cleared the combo through
        ' TextChanged.
        If TxtPrestadorCpfCnpj.Text <> "" Then
            Try
                ' A CPF/CNPJ with no matching provider leaves SelectedIndex at -1 and does not
                ' throw, so it is reported here.
                CboPrestadores.SelectedValue = TxtPrestadorCpfCnpj.Text
                If CboPrestadores.SelectedIndex = -1 Then
                    MsgBox("CPF/CNPJ não encontrado!", MsgBoxStyle.Information)
                    TxtPrestadorCpfCnpj.Clear()
                    TxtPrestadorCpfCnpj.Select()
                End If
            Catch ex As Exception
                ' Any exception from the lookup is handled the same way as a CPF/CNPJ with no
                ' match.
                MsgBox("CPF/CNPJ não encontrado!", MsgBoxStyle.Information)
                TxtPrestadorCpfCnpj.Clear()
                TxtPrestadorCpfCnpj.Select()
            End Try
        End If
    End Sub

    Private Sub TxtPrestadorCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtPrestadorCpfCnpj.TextChanged
        ' Emptying the box clears the combo selection so the two controls never show different
        ' providers.
        If TxtPrestadorCpfCnpj.Text = "" Then CboPrestadores.SelectedValue = -1
    End Sub

    Private Sub CmbPrestadores_KeyUp(sender As Object, e As KeyEventArgs) Handles CboPrestadores.KeyUp
        If e.KeyCode = Keys.Delete Then CboPrestadores.SelectedIndex = -1
    End Sub

    Private Sub CmbPrestadores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboPrestadores.SelectedIndexChanged
        Try
            ' Copies the selected CPF/CNPJ into the text box, which re-enters
            ' TxtPrestadorCpfCnpj_TextChanged. A failed conversion of SelectedValue is ignored and
            ' leaves the text unchanged.
            TxtPrestadorCpfCnpj.Text = CboPrestadores.SelectedValue
        Catch ex As System.Exception
        End Try
    End Sub

    Private Sub CmbPrestadores_TextChanged(sender As Object, e As EventArgs) Handles CboPrestadores.TextChanged
        Try
            ' Typing in the combo also copies its current SelectedValue, so the text box follows
            ' whichever item the typed text resolves to; errors are ignored as above.
            TxtPrestadorCpfCnpj.Text = CboPrestadores.SelectedValue
        Catch ex As System.Exception
        End Try
    End Sub

    '#### BOTÕES ####

    Private Sub BtnLimpar_Click(sender As Object, e As EventArgs) Handles BtnLimpar.Click
        LimparCamposPesquisa()
    End Sub

    Private Sub BtnPesquisar_Click(sender As Object, e As EventArgs) Handles BtnPesquisar.Click
        If ValidarFormulario() Then
            ' Raw box values are passed, so an unused filter reaches dbNfse.BuscarNotas as an
            ' empty string.
            PreencherGridNotas(TxtPrestadorCpfCnpj.Text, TxtCodigoVerificacao.Text, TxtNumNfse.Text, GridConsulta, GridView1)
        End If
    End Sub

    Private Sub FrmNfseAlteracao_Load(sender As Object, e As EventArgs)
        PainelConsulta.Top = 28
        PainelConsulta.Left = 2

        PreencherCboPrestadores()
        ' municipioGerador is form state that AtivarDesativarPaineis later passes to
        ' HabilitarAliquota.
        municipioGerador = dbNfse.BuscarIBGEMunicipioGerador
    End Sub

    Private Function ValidarFormulario()
        ' Branch order matters: an unmatched CPF/CNPJ with no other filter hits this first branch,
        ' because the Or makes its left side true. The same CPF/CNPJ with a verification code
        ' filled falls through to the second branch instead.
        If (TxtPrestadorCpfCnpj.Text = "" Or CboPrestadores.SelectedIndex = -1) And TxtCodigoVerificacao.Text = "" And TxtNumNfse.Text = "" Then
            MsgBox("Nenhum filtro preenchido", MsgBoxStyle.Critical)
            Return False
        ElseIf TxtPrestadorCpfCnpj.Text <> "" And CboPrestadores.SelectedIndex = -1 Then
            MsgBox("Selecione um prestador válido", MsgBoxStyle.Critical)
            Return False
        ElseIf TxtNumNfse.Text <> "" And TxtPrestadorCpfCnpj.Text = "" And TxtCodigoVerificacao.Text = "" Then
            MsgBox("Selecione um prestador ou codigo de verificação", MsgBoxStyle.Critical)
            Return False
        Else
            Return True
        End If
    End Function

    '#### GRIDS ####

    Private Sub PreencherGridNotas(prestadorCpfCnpj As String, codigoVerificacao As String, numNfse As String, grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            ' DoEvents lets the splash paint before the query blocks the UI thread.
            SplashScreenManager.ShowForm(GetType(FrmCarregando),
                            useFadeIn:=True,
                            useFadeOut:=True)
            Application.DoEvents()

            Dim dtNotas As DataTable = dbNfse.BuscarNotas(prestadorCpfCnpj, codigoVerificacao, numNfse)

            grid.DataSource = dtNotas
            grid.DataMember = dtNotas.ToString()

            'GridViewNotas

            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

            ' Columns are set up by position, so the query must return at least ten columns in
            ' this order. A shorter result throws here and is handled by the Catch.
            grid1.Columns(0).Caption = "ID"
            grid1.Columns(0).Visible = False
            grid1.Columns(0).OptionsColumn.AllowEdit = False

            grid1.Columns(1).Caption = "Número"
            grid1.Columns(1).Visible = True
            grid1.Columns(1).OptionsColumn.AllowEdit = False

            grid1.Columns(2).Caption = "Código verificação"
            grid1.Columns(2).Visible = True
            grid1.Columns(2).OptionsColumn.AllowEdit = False

            grid1.Columns(3).Caption = "Emissão"
            grid1.Columns(3).Visible = True
            grid1.Columns(3).OptionsColumn.AllowEdit = False
            ' "d" and "C" are the short-date and currency formats of the current culture.
            grid1.Columns(3).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            grid1.Columns(3).DisplayFormat.FormatString = "d"

            grid1.Columns(4).Caption = "Valor Líquido"
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(4).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            grid1.Columns(4).DisplayFormat.FormatString = "C"

            grid1.Columns(5).Caption = "Prestador CPF/CNPJ"
            grid1.Columns(5).Visible = True
            grid1.Columns(5).OptionsColumn.AllowEdit = False
            grid1.Columns(5).Width = 120

            grid1.Columns(6).Caption = "Prestador Razão Social"
            grid1.Columns(6).Visible = True
            grid1.Columns(6).OptionsColumn.AllowEdit = False
            grid1.Columns(6).Width = 200

            grid1.Columns(7).Caption = "Tomador CPF/CNPJ"
            grid1.Columns(7).Visible = True
            grid1.Columns(7).OptionsColumn.AllowEdit = False
            grid1.Columns(7).Width = 120

            grid1.Columns(8).Caption = "Tomador Razão Social"
            grid1.Columns(8).Visible = True
            grid1.Columns(8).OptionsColumn.AllowEdit = False
            grid1.Columns(8).Width = 200

            grid1.Columns(9).Caption = "Vencimento"
            grid1.Columns(9).Visible = True
            grid1.Columns(9).OptionsColumn.AllowEdit = False
            grid1.Columns(9).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            grid1.Columns(9).DisplayFormat.FormatString = "d"

            Application.DoEvents()
            SplashScreenManager.CloseForm()
        Catch ex As Exception
            ' Passing False keeps CloseForm from throwing if the splash is already closed, so the
            ' error message is still shown.
            SplashScreenManager.CloseForm(False)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

    '################################################################################
    '############################# Form Alteração ###################################
    '################################################################################

    Private Sub DesativarDadosFiscais()
        ' These fiscal controls are forced off every time the panels are unlocked; the Habilitar
        ' calls below may re-enable some of them.
        cboExigibilidade.Enabled = False
        txtNumeroProcesso.Enabled = False
        txtNumeroProcesso.ReadOnly = True
        cboRegime.Enabled = False
        cboIncentivoFiscal.Enabled = False
        cboOptanteSimples.Enabled = False
    End Sub

    Private Sub AtivarDesativarPaineis()
        ' ReadOnly False takes the lock branch, and ReadOnly True takes the unlock branch.
        If txtTomadorCpfCnpj.ReadOnly = False Then
            SetTravar(Frame1)
            SetTravar(Frame2)
            SetTravar(Frame3)
            TravarGridServicos()
        Else
            SetDestravar(Frame1)
            SetDestravar(Frame2)
            SetDestravar(Frame3)
            DestravarGridServicos()
            ' This runs after SetDestravar so the fiscal fields stay off even though their frames
            ' were just unlocked.
            DesativarDadosFiscais()

            Try
                ' Any exception here, for example when a combo has no selected value and ToString
                ' throws, silently skips the remaining Habilitar calls.
                HabilitarMunicipioIncidencia(cboExigibilidade.SelectedValue, cboIncidenciaUF, cboIncidenciaCidade, txtIncidencia)
                HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, cboExigibilidade.SelectedValue.ToString,
                                  cboRetido.SelectedValue.ToString, cboOptanteSimples.SelectedValue.ToString,
                                  municipioGerador, txtIncidencia.Text, cboServico.SelectedValue.ToString)
                HabilitarNumeroProcesso(cboExigibilidade.SelectedValue, txtNumeroProcesso)
            Catch ex As Exception
            End Try
        End If
    End Sub


    Private Sub AtivarPainelPesquisar()
        If PainelConsulta.Visible = False Then

            ' The splash is shown only when switching to the search panel.
            SplashScreenManager.ShowForm(GetType(FrmCarregando),
                            useFadeIn:=True,
                            useFadeOut:=True)
            Application.DoEvents()

            ' Setting ReadOnly to True makes AtivarDesativarPaineis take its unlock branch.
            txtTomadorCpfCnpj.ReadOnly = True
            AtivarDesativarPaineis()
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            PainelAlteracao.Visible = False

            Application.DoEvents()
            SplashScreenManager.CloseForm()
        Else
            ' Setting ReadOnly to False makes AtivarDesativarPaineis take its lock branch before
            ' the alteration panel is shown.
            txtTomadorCpfCnpj.ReadOnly = False
            AtivarDesativarPaineis()
            BotaoInicio(ToolBotoes, Frame)
            PainelAlteracao.Visible = True
            PainelConsulta.Visible = False
        End If

    End Sub

    Private Sub PreencherDadosPrestador(cpfCnpj As String, nomeFantasia As String, razaoSocial As String, inscricaoMunicipal As String,
                                        inscricaoEstadual As String, logradouro As String, numero As String, complemento As String,
                                        bairro As String, cidade As String, uf As String, cep As String, telefone As String,
                                        email As String, cidadeCod As String)
        txtPrestadorDoc.Text = cpfCnpj
        txtPrestadorNomeFantasia.Text = nomeFantasia
        txtPrestadorRazaoSocial.Text = razaoSocial
        txtPrestadorInscricaoMunicipal.Text = inscricaoMunicipal
        txtPrestadorInscricaoEstadual.Text = inscricaoEstadual
        txtPrestadorLogradouro.Text = logradouro
        txtPrestadorNumero.Text = numero
        txtPrestadorComplemento.Text = complemento
        txtPrestadorBairro.Text = bairro
        ' City and state are shown together as one "city-UF" string.
        txtPrestadorCidade.Text = cidade & "-" & uf
        txtPrestadorCidadeCod.Text = cidadeCod
        ' The CEP is normalized by stripping "-" and ".", parsing it and reformatting it, so
        ' "01.310-100" becomes 1310100 and then "01310-100". An empty or non-numeric CEP throws a
        ' FormatException to the caller, leaving the fields after this one unchanged.
        txtPrestadorCep.Text = Integer.Parse(cep.Replace("-", "").Replace(".", "")).ToString("00000-000")
        txtPrestadorTelefone.Text = telefone
        txtPrestadorEmail.Text = email
        txtPrestadorCidadeCod.Text = cidadeCod
    End Sub

    Private Sub PreencherDadosTomador(cpfCnpj As String, razaoSocial As String, inscricaoMunicipal As String,
                                      inscricaoEstadual As String, logradouro As String, numero As String,
                                      complemento As String, bairro As String, cidade As String, uf As String,
                                      cep As String, telefone As String, email As String, cidadeCod As String, cidadeIbge As String)


        txtTomadorCpfCnpj.Text = cpfCnpj
        txtTomadorRazaoSocial.Text = razaoSocial
        txtTomadorInscricaoMunicipal.Text = inscricaoMunicipal
        txtTomadorInscricaoEstadual.Text = inscricaoEstadual
        txtTomadorLogradouro.Text = logradouro
        txtTomadorNumero.Text = numero
        txtTomadorComplemento.Text = complemento
        txtTomadorBairro.Text = bairro
        txtTomadorCidade.Text = cidade & "-" & uf
        ' The same CEP normalization applies here, and the same exception occurs on an empty or
        ' non-numeric value.
        txtTomadorCep.Text = Integer.Parse(cep.Replace("-", "").Replace(".", "")).ToString("00000-000")
        txtTomadorTelefone.Text = telefone
        txtTomadorEmail.Text = email
        ' The loaded CPF/CNPJ is also kept in tomadorCpfCnpjDb, apart from the editable text box.
        tomadorCpfCnpjDb = cpfCnpj
        txtTomadorCidadeCod.Text = cidadeCod
        txtTomadorCidadeIbge.Text = cidadeIbge
    End Sub

End Class
