' Searches service invoices by provider document, verification code or invoice number, lists the
' results in a DevExpress grid, and switches the form between a search panel and an edit panel.
' The provider text box and the provider combo keep each other in step: a typed document selects
' the matching combo row, and a chosen row writes its document back. A search runs
' ValidarFormulario and then PreencherGridNotas, which loads rows from dbNfse and labels the grid
' columns by position. AtivarPainelPesquisar sets txtTomadorCpfCnpj.ReadOnly before calling
' AtivarDesativarPaineis, which reads that flag to decide whether to lock or unlock the edit
' frames. Load fills the combo and reads municipioGerador, which the rate check uses later.
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen

Partial Public Class FrmNfseAlteracao
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblNfseEmail As System.Windows.Forms.Label
    Friend WithEvents lblNfseCep As System.Windows.Forms.Label
    Friend WithEvents lblNfseTelefone As System.Windows.Forms.Label
    Friend WithEvents lblNfseCidade As System.Windows.Forms.Label
    Friend WithEvents lblNfseBairro As System.Windows.Forms.Label
    Friend WithEvents lblNfseComplemento As System.Windows.Forms.Label
    Friend WithEvents lblNfseLogradouro As System.Windows.Forms.Label
    Friend WithEvents lblNfseInscEstadual As System.Windows.Forms.Label
    Friend WithEvents lblNfseInscMunicipal As System.Windows.Forms.Label
    Friend WithEvents lblNfseRazaoSocial As System.Windows.Forms.Label
    Friend WithEvents lblNfseCpfCnpj As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents lblNomeFantasiaTitulo As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    ''' <summary>
    ''' These city code boxes are filled by PreencherDadosPrestador and PreencherDadosTomador,
    ''' alongside the combined city-state text.
    ''' </summary>
    Friend WithEvents txtPrestadorCidadeCod As System.Windows.Forms.TextBox
    Friend WithEvents txtTomadorCidadeCod As System.Windows.Forms.TextBox
    Friend WithEvents lblCidadeCod As System.Windows.Forms.Label
    Friend WithEvents lblCidadeIbge As System.Windows.Forms.Label
    Friend WithEvents txtTomadorCidadeIbge As System.Windows.Forms.TextBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button

    ''' <summary>
    ''' Shared by the provider document box and the invoice number box. A zero result from
    ''' ValidaTextBox.SoNumeros marks the key as handled, so the character never reaches the box.
    ''' </summary>
    Private Sub TxtPrestadorCpfCnpj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPrestadorCpfCnpj.KeyPress, TxtNumNfse.KeyPress
        Dim ch As Short = CShort(Asc(e.KeyChar))
        ch = ValidaTextBox.SoNumeros(ch)
        If ch = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Resets every search filter and unbinds the grid. The combo is cleared with SelectedValue -1,
    ''' the same way the rest of the form clears it.
    ''' </summary>
    Private Sub LimparCamposPesquisa()
        TxtPrestadorCpfCnpj.Clear()
        CboPrestadores.SelectedValue = -1
        TxtCodigoVerificacao.Clear()
        TxtNumNfse.Clear()
        GridConsulta.DataMember = Nothing
        GridConsulta.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' The combo shows razaosocial but stores cpfcnpj as its value, so SelectedValue is the same
    ''' document string that the text box holds and that the search sends to BuscarNotas.
    ''' </summary>
    Private Sub PreencherCboPrestadores()
        Dim cboDatabase = Me.dbNfse.BuscarPrestadores()
        Me.CboPrestadores.DataSource = cboDatabase.DefaultView
        Me.CboPrestadores.ValueMember = "cpfcnpj"
        Me.CboPrestadores.DisplayMember = "razaosocial"
        Me.CboPrestadores.SelectedValue = -1
    End Sub

    ''' <summary>
    ''' Runs only when the box has text. A lookup that throws is handled the same way as a lookup
    ''' with no match: the user is told, the box is emptied and focus returns to it.
    ''' </summary>
    Private Sub TxtPrestadorCpfCnpj_Leave(sender As Object, e As EventArgs) Handles TxtPrestadorCpfCnpj.Leave
        If TxtPrestadorCpfCnpj.Text <> "" Then
            Try
                ' The typed document is matched against the combo's ValueMember, "cpfcnpj". A
                ' document that matches nothing leaves SelectedIndex at -1.
                CboPrestadores.SelectedValue = TxtPrestadorCpfCnpj.Text
                If CboPrestadores.SelectedIndex = -1 Then
                    MsgBox("CPF/CNPJ não encontrado!", vbInformation)
                    TxtPrestadorCpfCnpj.Clear()
                    TxtPrestadorCpfCnpj.Select()
                End If
            Catch ex As Exception
                MsgBox("CPF/CNPJ não encontrado!", vbInformation)
                TxtPrestadorCpfCnpj.Clear()
                TxtPrestadorCpfCnpj.Select()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Emptying the document box also drops the combo selection, so ValidarFormulario never sees a
    ''' provider chosen while the box is blank.
    ''' </summary>
    Private Sub TxtPrestadorCpfCnpj_TextChanged(sender As Object, e As EventArgs) Handles TxtPrestadorCpfCnpj.TextChanged
        If TxtPrestadorCpfCnpj.Text = "" Then
            CboPrestadores.SelectedValue = -1
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the combo selection. The SelectedIndexChanged handler then copies the
    ''' now-empty value into the text box.
    ''' </summary>
    Private Sub CmbPrestadores_KeyUp(sender As Object, e As KeyEventArgs) Handles CboPrestadores.KeyUp
        If e.KeyCode = Keys.Delete Then
            CboPrestadores.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen document into the text box. That write raises
    ''' TxtPrestadorCpfCnpj_TextChanged, which acts only on empty text, so the two controls do not
    ''' keep triggering each other. A failed conversion is swallowed and leaves the box unchanged.
    ''' </summary>
    Private Sub CmbPrestadores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CboPrestadores.SelectedIndexChanged
        Try
            TxtPrestadorCpfCnpj.Text = CStr(CboPrestadores.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Also handles TextChanged so that typing in the combo, not just picking a row, updates the
    ''' document box.
    ''' </summary>
    Private Sub CmbPrestadores_TextChanged(sender As Object, e As EventArgs) Handles CboPrestadores.TextChanged
        Try
            TxtPrestadorCpfCnpj.Text = CStr(CboPrestadores.SelectedValue)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BtnLimpar_Click(sender As Object, e As EventArgs) Handles BtnLimpar.Click
        LimparCamposPesquisa()
    End Sub

    ''' <summary>
    ''' The grid is queried only after validation passes. The raw text of the three filter boxes is
    ''' passed, and empty filters are sent as empty strings.
    ''' </summary>
    Private Sub BtnPesquisar_Click(sender As Object, e As EventArgs) Handles BtnPesquisar.Click
        If ValidarFormulario() Then
            PreencherGridNotas(TxtPrestadorCpfCnpj.Text, TxtCodigoVerificacao.Text, TxtNumNfse.Text, GridConsulta, GridView1)
        End If
    End Sub

    ''' <summary>
    ''' municipioGerador is read once here. AtivarDesativarPaineis later passes it to
    ''' HabilitarAliquota.
    ''' </summary>
    Private Sub FrmNfseAlteracao_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.PainelConsulta.Top = 28
        Me.PainelConsulta.Left = 2
        PreencherCboPrestadores()
        municipioGerador = Me.dbNfse.BuscarIBGEMunicipioGerador()
    End Sub

    ''' <summary>
    ''' Three rejections are checked in order. Example: with only TxtNumNfse set to "123", the first
    ''' test gives (True Or True) And True And False, which is False. The second test is False
    ''' because the document box is empty. The third test is True, so a number alone is rejected. A
    ''' verification code alone passes all three tests. Document text with no matching combo row
    ''' fails the second test.
    ''' </summary>
    Private Function ValidarFormulario()
        If (TxtPrestadorCpfCnpj.Text = "" Or CboPrestadores.SelectedIndex = -1) And TxtCodigoVerificacao.Text = "" And TxtNumNfse.Text = "" Then
            MsgBox("Nenhum filtro preenchido", vbCritical)
            Return False
        Else
            If TxtPrestadorCpfCnpj.Text <> "" And CboPrestadores.SelectedIndex = -1 Then
                MsgBox("Selecione um prestador válido", vbCritical)
                Return False
            Else
                If TxtNumNfse.Text <> "" And TxtPrestadorCpfCnpj.Text = "" And TxtCodigoVerificacao.Text = "" Then
                    MsgBox("Selecione um prestador ou codigo de verificação", vbCritical)
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Columns are configured by index, so BuscarNotas must return them in this order: ID, number,
    ''' verification code, issue date, net value, provider document and name, taker document and
    ''' name, due date. If fewer columns come back, Columns(n) throws, and the Catch closes the
    ''' splash and shows the message.
    ''' </summary>
    Private Sub PreencherGridNotas(prestadorCpfCnpj As String, codigoVerificacao As String, numNfse As String, grid As DevExpress.XtraGrid.GridControl, grid1 As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)

            ' Gives the splash screen a chance to paint before the query blocks the UI thread.
            Application.DoEvents()
            Dim grdDatabase = Me.dbNfse.BuscarNotas(prestadorCpfCnpj, codigoVerificacao, numNfse)

            grid.DataSource = grdDatabase
            grid.DataMember = grdDatabase.ToString

            ' Drops any column filters left from a previous search, so the new rows are not hidden
            ' by them.
            grid1.ClearColumnsFilter()
            grid1.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
            grid1.OptionsFind.ClearFindOnClose = True
            grid1.OptionsView.ColumnAutoWidth = False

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
            ' "d" is the current culture's short date pattern. The time part of the issue date is
            ' not shown.
            grid1.Columns(3).DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            grid1.Columns(3).DisplayFormat.FormatString = "d"

            grid1.Columns(4).Caption = "Valor Líquido"
            grid1.Columns(4).Visible = True
            grid1.Columns(4).OptionsColumn.AllowEdit = False
            grid1.Columns(4).DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
            ' "C" formats the net value as currency in the current culture.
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
            ' The splash is closed before the message box, so the error is not hidden behind it.
            SplashScreenManager.CloseForm(False)
            MsgBox(ex.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The process number box is both disabled and made read-only. The Habilitar calls in
    ''' AtivarDesativarPaineis then decide which of these fields come back.
    ''' </summary>
    Private Sub DesativarDadosFiscais()
        cboExigibilidade.Enabled = False
        txtNumeroProcesso.Enabled = False
        txtNumeroProcesso.ReadOnly = True
        cboRegime.Enabled = False
        cboIncentivoFiscal.Enabled = False
        cboOptanteSimples.Enabled = False
    End Sub

    ''' <summary>
    ''' The ReadOnly state of txtTomadorCpfCnpj acts as the mode flag. When it is False, the three
    ''' frames and the services grid are locked. When it is True, they are unlocked and the fiscal
    ''' fields are first disabled, then partly re-enabled from the current combo values.
    ''' </summary>
    Private Sub AtivarDesativarPaineis()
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
            DesativarDadosFiscais()

            ' The three calls run in order inside one Try. A null SelectedValue or a non-numeric
            ' txtIncidencia throws during conversion, and that silently skips the remaining calls,
            ' leaving those fields disabled.
            Try
                HabilitarMunicipioIncidencia(CInt(cboExigibilidade.SelectedValue), cboIncidenciaUF, cboIncidenciaCidade, txtIncidencia)
                HabilitarAliquota(txtAliquota, txtPrestadorDoc.Text, CInt(cboExigibilidade.SelectedValue.ToString), CInt(cboRetido.SelectedValue.ToString), CInt(cboOptanteSimples.SelectedValue.ToString), municipioGerador, CInt(txtIncidencia.Text), CInt(cboServico.SelectedValue.ToString))
                HabilitarNumeroProcesso(CInt(cboExigibilidade.SelectedValue), txtNumeroProcesso)
            Catch ex As Exception
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Toggles between the two panels. The splash is shown only on the branch that reveals the
    ''' search panel, and ReadOnly is always set before AtivarDesativarPaineis reads it.
    ''' </summary>
    Private Sub AtivarPainelPesquisar()
        If Not PainelConsulta.Visible Then
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            Application.DoEvents()
            txtTomadorCpfCnpj.ReadOnly = True
            AtivarDesativarPaineis()
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            PainelAlteracao.Visible = False
            Application.DoEvents()
            SplashScreenManager.CloseForm()
        Else
            txtTomadorCpfCnpj.ReadOnly = False
            AtivarDesativarPaineis()
            BotaoInicio(ToolBotoes, Frame)
            PainelAlteracao.Visible = True
            PainelConsulta.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Copies the provider record into the edit panel and shows city and state joined as
    ''' "cidade-uf".
    ''' </summary>
    Private Sub PreencherDadosPrestador(cpfCnpj As String, nomeFantasia As String, razaoSocial As String, inscricaoMunicipal As String, inscricaoEstadual As String, logradouro As String,
                                        numero As String, complemento As String, bairro As String, cidade As String, uf As String, cep As String, telefone As String, email As String, cidadeCod As String)

        txtPrestadorDoc.Text = cpfCnpj
        txtPrestadorNomeFantasia.Text = nomeFantasia
        txtPrestadorRazaoSocial.Text = razaoSocial
        txtPrestadorInscricaoMunicipal.Text = inscricaoMunicipal
        txtPrestadorInscricaoEstadual.Text = inscricaoEstadual
        txtPrestadorLogradouro.Text = logradouro
        txtPrestadorNumero.Text = numero
        txtPrestadorComplemento.Text = complemento
        txtPrestadorBairro.Text = bairro
        txtPrestadorCidade.Text = cidade & "-" & uf
        txtPrestadorCidadeCod.Text = cidadeCod
        ' Separators are stripped, the digits are parsed as an integer and reformatted. For
        ' example, "01.001-000" becomes "01001000", then 1001000, then "01001-000": the format
        ' restores the leading zero. A CEP with other non-digit characters makes Integer.Parse
        ' throw.
        txtPrestadorCep.Text = Integer.Parse(cep.Replace("-", "").Replace(".", "")).ToString("00000-000")
        txtPrestadorTelefone.Text = telefone
        txtPrestadorEmail.Text = email
        txtPrestadorCidadeCod.Text = cidadeCod
    End Sub

    ''' <summary>
    ''' Fills the taker fields the same way as the provider fields, with the same CEP normalization,
    ''' plus the IBGE city code.
    ''' </summary>
    Private Sub PreencherDadosTomador(cpfCnpj As String, razaoSocial As String, inscricaoMunicipal As String, inscricaoEstadual As String, logradouro As String,
                                        numero As String, complemento As String, bairro As String, cidade As String, uf As String, cep As String, telefone As String, email As String, cidadeCod As String, cidadeIbge As String)

        txtTomadorCpfCnpj.Text = cpfCnpj
        txtTomadorRazaoSocial.Text = razaoSocial
        txtTomadorInscricaoMunicipal.Text = inscricaoMunicipal
        txtTomadorInscricaoEstadual.Text = inscricaoEstadual
        txtTomadorLogradouro.Text = logradouro
        txtTomadorNumero.Text = numero
        txtTomadorComplemento.Text = complemento
        txtTomadorBairro.Text = bairro
        txtTomadorCidade.Text = cidade & "-" & uf
        txtTomadorCep.Text = Integer.Parse(cep.Replace("-", "").Replace(".", "")).ToString("00000-000")
        txtTomadorTelefone.Text = telefone
        txtTomadorEmail.Text = email
        ' Keeps the document as loaded, separate from txtTomadorCpfCnpj, which the user can edit.
        tomadorCpfCnpjDb = cpfCnpj
        txtTomadorCidadeCod.Text = cidadeCod
        txtTomadorCidadeIbge.Text = cidadeIbge
    End Sub

End Class
