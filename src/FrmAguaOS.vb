' Runs a Windows Forms screen for creating, changing, deleting, browsing and printing tb_agua_os
' records, passing the data work to the one dbAguaOS instance in objAguaOS. The toolbar handlers
' set the Status field ("N" on new, "A" on alter, empty on cancel), and BtSalvar_Click passes it
' as the last argument of Gravar. Each code text box and its combo box (requerente and ligação)
' keep each other in step through their LostFocus, TextChanged, KeyUp and SelectedIndexChanged
' handlers. A search panel fills a DevExpress grid, a double-click on it loads the focused row,
' and Imprimir shows a Stimulsoft report filtered by txtID.
Imports DevExpress.XtraSplashScreen

Public Class FrmAguaOS
    ''' <summary>
    ''' Holds the edit mode that Gravar receives: BtNovo sets "N", BtAlterar sets "A" and BtCancela
    ''' resets it to empty. Nothing else in the form reads it.
    ''' </summary>
    Private Status As String = ""
    ''' <summary>
    ''' Every data call on the form goes through this single instance, so any state it keeps between
    ''' calls is shared by all handlers.
    ''' </summary>
    Protected objAguaOS As dbAguaOS = New dbAguaOS()
    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        Status = "N"
        objAguaOS.Limpar()
        Call BotaoNovoAlterar(ToolBotoes, Frame)
        cmbOcorrencia.Focus()
    End Sub

    Private Sub FrmAguaOS_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The four Alimenta calls run before BotaoInicio and Limpar, so Limpar runs only after all
        ' of them have been made.
        objAguaOS.AlimentaContribuinteLig()
        objAguaOS.AlimentaContribuinteReq()
        objAguaOS.AlimentaServico()
        objAguaOS.AlimentaOcorrencia()
        Call BotaoInicio(ToolBotoes, Frame)
        objAguaOS.Limpar()

        ' Only the exact text "Sim" in the global WkAguaContrib_Usuario changes the label caption.
        ' Any other value keeps the designer text.
        If WkAguaContrib_Usuario = "Sim" Then
            LblContribuinte.Text = "Usuário\Compromissario"
        End If
        dtDataAbertura.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' The checks run in a fixed order. The first one that fails shows its message, moves
            ' focus to that field and leaves without saving, so the user only ever sees one
            ' message per click.
            If cmbServico.SelectedIndex = -1 Then
                MsgBox("Informe o Serviço!", MsgBoxStyle.Critical)
                cmbServico.Focus()
                Exit Sub
            End If
            If cmbOcorrencia.SelectedIndex = -1 Then
                MsgBox("Informe a Ocorrência!", MsgBoxStyle.Critical)
                cmbOcorrencia.Focus()
                Exit Sub
            End If
            If txtValorServico.Text = "" Then
                MsgBox("Informe o Valor do Serviço!", MsgBoxStyle.Critical)
                txtValorServico.Focus()
                Exit Sub
            End If
            ' Parcelas may be blank only when the value text is exactly "0,00". For example, a
            ' value of "150,00" with a blank count is rejected, while "0,00" with a blank count
            ' goes through.
            If txtQtdParcelas.Text = "" And txtValorServico.Text <> "0,00" Then
                MsgBox("Informe a Quantidade de Parcelas!", MsgBoxStyle.Critical)
                txtQtdParcelas.Focus()
                Exit Sub
            End If
            If cmbPrioridade.SelectedIndex = -1 Then
                MsgBox("Informe a Prioridade!", MsgBoxStyle.Critical)
                cmbPrioridade.Focus()
                Exit Sub
            End If
            If txtCadastroLigacao.Text = "" Then
                MsgBox("Informe o Cadastro de Ligação!", MsgBoxStyle.Critical)
                txtCadastroLigacao.Focus()
                Exit Sub
            End If
            If cmbContribuinteReq.Text = "" Then
                MsgBox("Contribuinte Requerente Inválido!")
                cmbContribuinteReq.Focus()
                Exit Sub
            End If
            Dim wkValor_servico As Decimal = 0
            wkValor_servico = CDec(txtValorServico.Text)

            ' A blank count that passed the check above becomes "1" here before it reaches Gravar.
            If txtQtdParcelas.Text = "" Then txtQtdParcelas.Text = 1
            ' Prioridade is sent as the combo position (SelectedIndex), not as a SelectedValue, so
            ' reordering the combo items changes the stored number. CDec uses the current culture,
            ' and any exception from it or from Gravar ends up in the Catch below.
            objAguaOS.Gravar(txtID.Text, dtDataAbertura.Value, cmbServico.SelectedValue, cmbOcorrencia.SelectedValue, txtCadastroLigacao.Text, txtObservacao.Text, CDec(txtValorServico.Text), txtQtdParcelas.Text, cmbPrioridade.SelectedIndex, dtPrevisaoConclusao.Value, cmbContribuinteReq.SelectedValue, TxtAnoCobranca.Text, TxtMesCobranca.Text, Status)
            Call BotaoInicio(ToolBotoes, Frame)
            ' These groups are disabled by BtAlterar_Click, so a successful save enables them
            ' again.
            GrLig.Enabled = True
            GrOS.Enabled = True
            ' The print prompt appears only after Gravar returns without throwing.
            If (MsgBox("Ordem de serviço gravada com sucesso!, deseja imprimir?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                Imprimir()
            End If

        Catch ex As Exception
            ' Covers conversion errors and failures inside Gravar. The form stays in its editing
            ' state because BotaoInicio is skipped.
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        If txtID.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            ' The groups stay disabled until a save re-enables them.
            GrLig.Enabled = False
            GrOS.Enabled = False
            Call BotaoNovoAlterar(ToolBotoes, Frame)
        End If
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If txtID.Text <> "" Then

            If (MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                ' Both deletes use the same id. DeletaRegistro is called first, then
                ' DeletaRegistroItens with that id.
                objAguaOS.DeletaRegistro(CInt(txtID.Text))
                objAguaOS.DeletaRegistroItens(CInt(txtID.Text))
                objAguaOS.Limpar()
            End If
            ' Runs whether or not the user confirmed, so answering No still resets the toolbar.
            Call BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        Status = ""
        objAguaOS.Limpar()
        Call BotaoInicio(ToolBotoes, Frame)
    End Sub

    ''' <summary>
    ''' This runs on BtPrimeiro and moves to the first record.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objAguaOS.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' Runs on BtUltimo and moves to the last record.
    ''' </summary>
    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objAguaOS.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' The current txtID value is passed as the reference point. With no record shown, nothing
        ' happens.
        If txtID.Text <> "" Then objAguaOS.MoveAnterior(CInt(txtID.Text)) Else Exit Sub
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If txtID.Text <> "" Then objAguaOS.MoveProximo(CInt(txtID.Text)) Else Exit Sub
    End Sub


    Private Sub txtValorServico_TextChanged(sender As Object, e As EventArgs) Handles txtValorServico.TextChanged
        TextBoxMoeda(txtValorServico)
    End Sub

    ''' <summary>
    ''' A keystroke is dropped when SoNumeros returns 0 for its character code. The same pattern is
    ''' repeated for the other numeric boxes below.
    ''' </summary>
    Private Sub txtValorServico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorServico.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtQtdParcelas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQtdParcelas.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' DoEvents lets the splash form paint before the grid load blocks the UI thread, and
            ' the second DoEvents before CloseForm does the same once the grid is filled.
            SplashScreenManager.ShowForm(GetType(FrmCarregando), True, True)
            System.Windows.Forms.Application.DoEvents()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            Call BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True

            objAguaOS.AlimentaGrid(GridConsulta, GridView1)
            System.Windows.Forms.Application.DoEvents()
            SplashScreenManager.CloseForm()

        Else
            ' A second click on Pesquisar hides the panel and restores the toolbar without
            ' reloading.
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
    Sub Carregar()
        Try
            ' Val turns the cell text into a number, e.g. "42" gives 42. With no focused row the
            ' cell value is Nothing, ToString throws, and the Catch shows its message instead.
            objAguaOS.Carregar(Val(GridView1.GetFocusedRowCellValue("id").ToString))
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs)
        Call Carregar()
        Call BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub
    Private Sub txtContribuinteReq_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContribuinteReq.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtContribuinteReq_LostFocus(sender As Object, e As EventArgs) Handles txtContribuinteReq.LostFocus
        If txtContribuinteReq.Text <> "" Then
            Dim wkContribuinte As String
            ' An empty result from BuscaContribuinte is treated as found and selects the combo
            ' entry with that code. Any other text shows the not-registered message and clears the
            ' box. Selecting the combo then triggers cmbContribuinteReq_SelectedIndexChanged,
            ' which writes the same code back.
            wkContribuinte = objAguaOS.BuscaContribuinte(CInt(txtContribuinteReq.Text))
            If wkContribuinte = "" Then
                cmbContribuinteReq.SelectedValue = CInt(txtContribuinteReq.Text)
            Else
                MsgBox("Contribuinte não Cadastrado!")
                txtContribuinteReq.Text = ""
                txtContribuinteReq.Focus()
            End If
        End If

    End Sub

    Private Sub txtContribuinteReq_TextChanged(sender As Object, e As EventArgs) Handles txtContribuinteReq.TextChanged
        If txtContribuinteReq.Text = "" Then
            ' Emptying the code box also clears the combo selection.
            cmbContribuinteReq.SelectedValue = -1
        End If
    End Sub

    Private Sub cmbContribuinteReq_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbContribuinteReq.KeyUp
        ' Delete clears both controls. The emptied text then also reaches
        ' txtContribuinteReq_TextChanged.
        If e.KeyCode = Keys.Delete Then
            cmbContribuinteReq.SelectedIndex = -1
            txtContribuinteReq.Text = ""
        End If
    End Sub

    Private Sub cmbContribuinteReq_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbContribuinteReq.SelectedIndexChanged
        Try
            ' Any exception from converting SelectedValue, such as during list binding, is
            ' ignored, so a selection change never shows an error.
            txtContribuinteReq.Text = CStr(cmbContribuinteReq.SelectedValue)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtCadastroLigacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCadastroLigacao.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCadastroLigacao_LostFocus(sender As Object, e As EventArgs) Handles txtCadastroLigacao.LostFocus
        If txtCadastroLigacao.Text <> "" Then
            Dim wkContribuinte As String
            ' Follows the same empty-means-found rule as the requerente lookup. On success it also
            ' calls CarregaCadLigacao with the typed code.
            wkContribuinte = objAguaOS.BuscaContribuinteLig(CInt(txtCadastroLigacao.Text))
            If wkContribuinte = "" Then
                cmbContribuinteLig.SelectedValue = CLng(txtCadastroLigacao.Text)
                objAguaOS.CarregaCadLigacao(CInt(txtCadastroLigacao.Text))
            Else
                MsgBox("Contribuinte não Cadastrado para a ligação selecionada!")
                txtCadastroLigacao.Text = ""
                txtCadastroLigacao.Focus()
            End If
        End If
    End Sub

    Private Sub txtCadastroLigacao_TextChanged(sender As Object, e As EventArgs) Handles txtCadastroLigacao.TextChanged
        If txtCadastroLigacao.Text = "" Then
            ' Clearing the ligação code calls LimparCadLigacao, so clearing the combo with Delete
            ' also reaches this path.
            objAguaOS.LimparCadLigacao()
        End If
    End Sub

    Private Sub cmbContribuinteLig_KeyUp(sender As Object, e As KeyEventArgs) Handles cmbContribuinteLig.KeyUp
        If e.KeyCode = Keys.Delete Then
            cmbContribuinteLig.SelectedIndex = -1
            txtCadastroLigacao.Text = ""
        End If
    End Sub

    Private Sub cmbContribuinteLig_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbContribuinteLig.SelectedIndexChanged
        Try
            ' An exception from CStr or CInt is ignored here, so CarregaCadLigacao is simply
            ' skipped.
            txtCadastroLigacao.Text = CStr(cmbContribuinteLig.SelectedValue)
            objAguaOS.CarregaCadLigacao(CInt(txtCadastroLigacao.Text))
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BtImprimir_Click(sender As Object, e As EventArgs) Handles BtImprimir.Click
        ' Printing is only offered when a record id is on screen.
        If txtID.Text <> "" Then Imprimir()
    End Sub
    Sub Imprimir()
        Dim rptAguaC As New Stimulsoft.Report.StiReport()
        rptAguaC.Load(wk_caminho_rel & "\rel_comprovante_solicitacao_servico.mrt")
        ' The report's stored connections are removed and replaced by one named "fonte_dados"
        ' built from rel_caminho, so the .mrt must refer to that name.
        rptAguaC.Dictionary.Databases.Clear()
        rptAguaC.Dictionary.Databases.Add(New Stimulsoft.Report.Dictionary.StiSqlDatabase("fonte_dados", "fonte_dados", rel_caminho, False))

        ' The report variable receives the user code and name joined by a hyphen; for example,
        ' code 7 gives "7-" followed by the name.
        rptAguaC.Dictionary.Variables("usuario").Value = CStr(WkCodUsuario) & "-" & WkUsuario

        Dim SB_DataBand As Stimulsoft.Report.Components.StiDataBand
        SB_DataBand = rptAguaC.GetComponentByName("DataBand1")
        Dim sqlSource As Stimulsoft.Report.Dictionary.StiSqlSource = SB_DataBand.DataSource
        Dim selectSQL As String = ""

        ' Val then CLng reduces txtID to a whole number before it is appended, e.g. "57" ends the
        ' query with "tb_agua_os.id = 57". Because the WHERE tests tb_tributos columns, a record
        ' whose service has no sistema 1 tributo for the year of its opening date returns no row,
        ' even though that join is a LEFT JOIN.
        selectSQL = "SELECT tb_agua_os.id, c_requerente.codigo, c_requerente.nome, c_requerente.cpf, c_requerente.rg, c_requerente.cnpj, c_requerente.logradouro AS logradouro_r, c_requerente.numero AS numero_r, c_requerente.complemento AS complemento_r, c_requerente.bairro AS bairro_r, c_requerente.cep AS cep_r, cidade_r.CidNome AS cidade_r, uf_r.EstadoSigla AS uf_r, tb_cadlig_agua.cadastro AS codRequerente, c_ligacao.nome AS requerente, tb_cadlig_agua.cod_setor, tb_cadlig_agua.numero_hidrometro, c_ligacao.logradouro AS logradouro_l, c_ligacao.numero AS numero_l, c_ligacao.complemento AS complemento_l, c_ligacao.bairro AS bairro_l, c_ligacao.cep AS cep_l, cidade_l.CidNome AS cidade_l, uf_l.EstadoSigla AS uf_l, tb_anormalidade_agua.codigo AS codSolicitacao, tb_anormalidade_agua.descricao AS solicitacao, tb_agua_os.observacoes, tb_tributos.tributo AS codServico, tb_tributos.descricao AS servico, tb_agua_os.data_hora_abertura, tb_usuario.nome AS usuario, tb_logradouro.nome AS rua_ligacao, tb_cadlig_agua.numero AS n_ligacao, tb_cadlig_agua.bairro AS bairro_ligacao, tb_cadlig_agua.complemento,tb_agua_os.valor_servico,tb_agua_os.qtd_parcela FROM tb_agua_os LEFT JOIN tb_contribuinte AS c_requerente ON tb_agua_os.contribuinte_requerente = c_requerente.codigo LEFT JOIN tb_cadlig_agua ON tb_agua_os.cadastro_ligacao = tb_cadlig_agua.cadastro LEFT JOIN tb_contribuinte AS c_ligacao ON tb_cadlig_agua.contribuinte = c_ligacao.codigo LEFT JOIN tb_anormalidade_agua ON tb_agua_os.codigo_ocorrencia = tb_anormalidade_agua.codigo LEFT JOIN tb_tributos ON tb_agua_os.codigo_servico = tb_tributos.tributo AND tb_tributos.sistema = 1 LEFT JOIN tb_cidades AS cidade_r ON c_requerente.cidade = cidade_r.CidadeID LEFT JOIN tb_estados AS uf_r ON c_requerente.uf = uf_r.EstadoID AND cidade_r.EstadoID = uf_r.EstadoID LEFT JOIN tb_usuario ON tb_agua_os.usuario_abertura = tb_usuario.id LEFT JOIN tb_logradouro ON tb_cadlig_agua.cod_logradouro = tb_logradouro.codigo LEFT JOIN tb_cidades AS cidade_l ON tb_cadlig_agua.cidade = cidade_l.CidadeID LEFT JOIN tb_estados AS uf_l ON tb_cadlig_agua.uf = uf_l.EstadoID WHERE tb_tributos.exercicio=year(tb_agua_os.data_hora_abertura) and tb_tributos.sistema=1 and tb_agua_os.id = " & CLng(Val(txtID.Text))
        sqlSource.SqlCommand = selectSQL
        ' The new SqlCommand is set before Compile, so the compiled report runs this query rather
        ' than the one saved in the file.
        rptAguaC.Compile()
        rptAguaC.Show()
    End Sub

    Private Sub txtQtdParcelas_TextChanged(sender As Object, e As EventArgs) Handles txtQtdParcelas.TextChanged

    End Sub

    Private Sub TxtAnoCobranca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAnoCobranca.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtAnoCobranca_TextChanged(sender As Object, e As EventArgs) Handles TxtAnoCobranca.TextChanged

    End Sub

    Private Sub TxtMesCobranca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMesCobranca.KeyPress
        Dim i As Short
        i = Asc(e.KeyChar)
        i = ValidaTextBox.SoNumeros(i)
        If i = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMesCobranca_LostFocus(sender As Object, e As EventArgs) Handles TxtMesCobranca.LostFocus
        If TxtMesCobranca.Text <> "" Then
            ' The month must be 1 to 12. For example, "13" or "0" shows the message and puts focus
            ' back, while a blank box is accepted.
            If CInt(TxtMesCobranca.Text) > 12 Or CInt(TxtMesCobranca.Text) < 1 Then
                MsgBox("Mês Inválido!")
                TxtMesCobranca.Focus()
            Else
            End If
        Else
        End If

    End Sub

    Private Sub TxtMesCobranca_TextChanged(sender As Object, e As EventArgs) Handles TxtMesCobranca.TextChanged

    End Sub

    Private Sub GridConsulta_Click(sender As Object, e As EventArgs) Handles GridConsulta.Click

    End Sub

    Private Sub GridConsulta_DoubleClick(sender As Object, e As EventArgs) Handles GridConsulta.DoubleClick
        ' Checking RowCount first means a double-click on an empty grid does nothing instead of
        ' reaching the Catch in Carregar.
        If GridView1.RowCount > 0 Then
            Call Carregar()
            Call BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub
End Class
