Public Class FrmConfiguracaoWeb_Adm

    ''' <summary>
    ''' Shared data object used by every handler to clear, load, save, delete, navigate and search
    ''' profiles.
    ''' </summary>
    Protected objConfiguracaoWeb_Adm As New dbConfiguracaoWeb_Adm
    ''' <summary>
    ''' Edit mode: "N" while adding a new profile, "A" while changing one, and empty otherwise.
    ''' BtSalvar reads it to decide whether to run the duplicate check.
    ''' </summary>
    Dim Status As String = ""

    Private Sub BtNovo_Click(sender As System.Object, e As System.EventArgs) Handles BtNovo.Click
        ' Sets "N" so the next save checks for a duplicate name first.
        Status = "N"
        objConfiguracaoWeb_Adm.limpar()
        Call BotaoNovoAlterar(ToolBotoes, Frame)
        ' Only Frame is passed to the toolbar helper, so the e-mail and FTP panels, Frame1 and
        ' Frame2, are enabled and disabled by hand in every handler.
        Frame1.Enabled = True
        Frame2.Enabled = True
        TxtNome.Focus()
    End Sub

    Private Sub BtSalvar_Click(sender As System.Object, e As System.EventArgs) Handles BtSalvar.Click
        Try
            With Me.objConfiguracaoWeb_Adm
                ' The duplicate-name check runs only for new profiles. In "A" mode the values go
                ' straight to Gravar.
                If Status = "N" Then
                    If .VerificaChave(TxtNome.Text) > 0 Then
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If
                ' The three passwords go through CadSis.Crypt before saving. Every other field is
                ' saved as typed.
                .Gravar(TxtNome.Text, Me.Txthost_name.Text, Me.TxtDataBase.Text, Me.TxtPorta.Text, Me.TxtUsuario.Text, CadSis.Crypt(Me.TxtSenha.Text), Me.TxtVersao.Text, txtEmail.Text, CadSis.Crypt(txtSenhaEmail.Text), txtPortaEmail.Text, txtSMTPEmail.Text, txtEnderecoFTP.Text, txtUsuarioFTP.Text, CadSis.Crypt(txtSenhaFTP.Text))
                Call BotaoInicio(ToolBotoes, Frame)
                Frame1.Enabled = False
                Frame2.Enabled = False
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbNewLine & ex.Message)
        End Try
    End Sub

    Private Sub BtAlterar_Click(sender As System.Object, e As System.EventArgs) Handles BtAlterar.Click
        ' An empty connection name counts as no record loaded, so editing is refused.
        If Me.TxtNome.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
        Else
            Status = "A"
            Call BotaoNovoAlterar(ToolBotoes, Frame)
            Frame1.Enabled = True
            Frame2.Enabled = True
        End If
    End Sub

    Sub Carregar()
        Dim Ln As Integer

        Try
            ' GetFirstRow returns -1 when no row is selected. In that case nothing is loaded.
            Ln = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If Ln > -1 Then
                With Me.objConfiguracaoWeb_Adm
                    ' The first grid column holds the key passed to Carregar.
                    .Carregar(Me.DtGrid.Rows(Ln).Cells(0).Value)
                End With
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As System.Object, e As System.EventArgs) Handles BtExcluir.Click
        If Me.TxtNome.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = vbYes Then
                objConfiguracaoWeb_Adm.DeletaRegistro(Me.TxtNome.Text)
                objConfiguracaoWeb_Adm.limpar()
            End If
            ' The toolbar and panels return to their idle state even when the user answers No to
            ' the confirmation.
            Call BotaoInicio(ToolBotoes, Frame)
            Frame1.Enabled = False
            Frame2.Enabled = False
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(sender As System.Object, e As System.EventArgs) Handles BtCancela.Click
        Status = ""
        objConfiguracaoWeb_Adm.limpar()
        Call BotaoInicio(ToolBotoes, Frame)
        Frame1.Enabled = False
        Frame2.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs when BtPrimeiro is clicked and calls MovePrimeiro.
    ''' </summary>
    Private Sub BtPrimeiro_Click(sender As System.Object, e As System.EventArgs) Handles BtPrimeiro.Click
        objConfiguracaoWeb_Adm.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As System.Object, e As System.EventArgs) Handles BtUltimo.Click
        objConfiguracaoWeb_Adm.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As System.Object, e As System.EventArgs) Handles BtAnterior.Click
        ' The current name is the reference point for moving, so navigation is skipped when no
        ' profile is shown.
        If Me.TxtNome.Text <> "" Then
            objConfiguracaoWeb_Adm.MoveAnterior(Me.TxtNome.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(sender As System.Object, e As System.EventArgs) Handles BtProximo.Click
        If Me.TxtNome.Text <> "" Then
            objConfiguracaoWeb_Adm.MoveProximo(Me.TxtNome.Text)
        End If
    End Sub

    Private Sub BtPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles BtPesquisar.Click
        If PainelConsulta.Visible = False Then
            ' Clears the columns left from the previous search before the panel opens.
            ' PainelConsulta is then moved up over the tab area.
            Me.DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            Call BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
        Else
            Call BotaoInicio(ToolBotoes, Frame)
            Frame1.Enabled = False
            Frame2.Enabled = False
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        objConfiguracaoWeb_Adm.AlimentaGrid(DtGrid, TxtParam.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then closes the search panel and returns the screen to its idle,
        ' read-only state.
        Call Carregar()
        Call BotaoInicio(ToolBotoes, Frame)
        Frame1.Enabled = False
        Frame2.Enabled = False
        PainelConsulta.Visible = False
    End Sub

    Private Sub FrmConfiguracaoWeb_Adm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        objConfiguracaoWeb_Adm.limpar()
        Call BotaoInicio(ToolBotoes, Frame)
        Frame1.Enabled = False
        Frame2.Enabled = False
    End Sub

    Private Sub Label40_Click(sender As System.Object, e As System.EventArgs) Handles Label40.Click
        ' Shows a hint about the connection name used for the online service-invoice setup,
        ' matching TxtNome's default value.
        MsgBox("coloque o nome como notaeletronica para configuração do sistema nota fiscal serviços online!", MsgBoxStyle.Information)
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim erro As String
        ' The database password is sent in plain text here, unlike the encrypted value that Gravar
        ' stores.
        erro = ConectaInternet(Txthost_name.Text, TxtUsuario.Text, TxtSenha.Text, TxtDataBase.Text, TxtPorta.Text)

        ' A message appears only when ConectaInternet returns an empty string.
        If erro = "" Then
            MsgBox("Conexão concluida com sucesso!")
        End If
    End Sub

    Private Sub TxtParam_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Pressing Enter in the search box runs the same search as Button1.
                Me.Button1.PerformClick()
        End Select
    End Sub
End Class
