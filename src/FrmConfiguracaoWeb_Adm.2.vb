''' <summary>
''' Maintains records of web database, email and FTP connection settings, keyed by the name in
''' TxtNome. Every data operation goes through the shared objConfiguracaoWeb_Adm instance, while
''' CadSis sets the toolbar state and Frame1/Frame2 are enabled only while editing. The Status field
''' links the New or Alter click to the later Save click, which checks for a duplicate name only for
''' new records. Passwords go through CadSis.Crypt before saving, and a search panel with a grid
''' lets the user load a record by double-clicking it.
''' </summary>
Public Class FrmConfiguracaoWeb_Adm

    Protected objConfiguracaoWeb_Adm As New dbConfiguracaoWeb_Adm
    ''' <summary>
    ''' Edit mode set by the buttons: "N" after New, "A" after Alter, empty after Cancel;
    ''' BtSalvar_Click reads it to decide whether to run the duplicate check.
    ''' </summary>
    Private Status As String = ""

    Private Sub BtNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNovo.Click
        Me.Status = "N"
        ' Fields are cleared so a new entry starts empty, and focus goes to the name because it is
        ' the key checked on save.
        Me.objConfiguracaoWeb_Adm.limpar()
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)

        Me.Frame1.Enabled = True
        Me.Frame2.Enabled = True
        Me.TxtNome.Focus()
    End Sub

    Private Sub BtSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSalvar.Click

        Try
            With Me.objConfiguracaoWeb_Adm

                ' In Alter mode the name already exists, so Gravar is called with no duplicate
                ' check.
                If Me.Status = "N" Then
                    'Pesquisa se Existe
                    If .VerificaChave(Me.TxtNome.Text) > 0 Then
                        ' A count above zero means the name is taken; Exit Sub leaves the frames
                        ' enabled so the user can change it.
                        MsgBox("Registro Duplicado!")
                        Exit Sub
                    End If
                End If

                'Grava
                .Gravar(Me.TxtNome.Text, _
                        Me.Txthost_name.Text, _
                        Me.TxtDataBase.Text, _
                        Me.TxtPorta.Text, _
                        Me.TxtUsuario.Text, _
                        CadSis.Crypt(Me.TxtSenha.Text), _
                        Me.TxtVersao.Text, _
                        Me.txtEmail.Text, _
                        CadSis.Crypt(Me.txtSenhaEmail.Text), _
                        Me.txtPortaEmail.Text, _
                        Me.txtSMTPEmail.Text, _
                        Me.txtEnderecoFTP.Text, _
                        Me.txtUsuarioFTP.Text, _
                        CadSis.Crypt(Me.txtSenhaFTP.Text) _
                        )


                ' Reached only when Gravar does not throw; on an exception the catch shows the
                ' message and the frames stay enabled for another try.
                CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
                Me.Frame1.Enabled = False
                Me.Frame2.Enabled = False
            End With
        Catch ex As Exception
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub BtAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAlterar.Click

        ' An empty name means no record is loaded, so there is nothing to alter.
        If Me.TxtNome.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!")
            Exit Sub
        End If

        Me.Status = "A"
        CadSis.BotaoNovoAlterar(Me.ToolBotoes, Me.Frame)

        Me.Frame1.Enabled = True
        Me.Frame2.Enabled = True

    End Sub

    Sub Carregar()
        Try
            ' GetFirstRow returns -1 when no row is selected, so nothing loads; otherwise the
            ' first cell of the selected row is used as the key.
            Dim linha As Integer = Me.DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
            If linha > -1 Then
                Me.objConfiguracaoWeb_Adm.Carregar(Me.DtGrid.Rows(linha).Cells(0).Value)
            End If
        Catch ex As Exception
            MsgBox("Erro na Consulta, Informar Norlevo Software")
        End Try
    End Sub

    Private Sub BtExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtExcluir.Click
        If Not Me.TxtNome.Text = "" Then
            ' Style 4 shows Yes and No buttons; only Yes deletes by name and clears the fields.
            If MsgBox("Confirma Exclusão do Registro Atual?", 4) = vbYes Then
                Me.objConfiguracaoWeb_Adm.DeletaRegistro(Me.TxtNome.Text)
                Me.objConfiguracaoWeb_Adm.limpar()
            End If

            ' Runs whether or not the deletion was confirmed, so answering No also leaves edit
            ' mode.
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            Me.Frame1.Enabled = False
            Me.Frame2.Enabled = False
        Else
            MsgBox("Registro Não Encontrado para Exclusão!")
        End If
    End Sub

    Private Sub BtCancela_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancela.Click
        Me.Status = ""
        Me.objConfiguracaoWeb_Adm.limpar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.Frame1.Enabled = False
        Me.Frame2.Enabled = False
    End Sub

    ''' <summary>
    ''' This handler serves the first-record button.
    ''' </summary>
    Private Sub BtPrimeiro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrimeiro.Click
        Me.objConfiguracaoWeb_Adm.MovePrimeiro()
    End Sub

    ''' <summary>
    ''' This handler serves the last-record button.
    ''' </summary>
    Private Sub BtUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtUltimo.Click
        Me.objConfiguracaoWeb_Adm.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnterior.Click

        ' Previous and next navigation start from the current name, so they do nothing while no
        ' record is shown.
        If Not Me.TxtNome.Text = "" Then
            Me.objConfiguracaoWeb_Adm.MoveAnterior(Me.TxtNome.Text)
        End If
    End Sub

    Private Sub BtProximo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProximo.Click

        If Not Me.TxtNome.Text = "" Then
            Me.objConfiguracaoWeb_Adm.MoveProximo(Me.TxtNome.Text)
        End If

    End Sub

    Private Sub BtPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPesquisar.Click
        If Me.PainelConsulta.Visible = False Then
            ' Columns are cleared each time the panel opens, so the grid stays empty until a
            ' search fills it.
            Me.DtGrid.Columns.Clear()
            Me.PainelConsulta.Top = 30
            Me.PainelConsulta.Left = 3
            CadSis.BotaoPesquisa(Me.ToolBotoes, Me.Frame)

            Me.PainelConsulta.Visible = True
        Else
            CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
            Me.Frame1.Enabled = False
            Me.Frame2.Enabled = False
            Me.PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' TxtParam is passed as the search filter; pressing Enter in it runs this same handler.
        Me.objConfiguracaoWeb_Adm.AlimentaGrid(Me.DtGrid, Me.TxtParam.Text)
    End Sub

    Private Sub DtGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtGrid.DoubleClick
        ' Loads the selected row, then closes the panel and returns to view mode with the frames
        ' locked.
        Me.Carregar()

        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.Frame1.Enabled = False
        Me.Frame2.Enabled = False
        Me.PainelConsulta.Visible = False
    End Sub

    Private Sub FrmConfiguracaoWeb_Adm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.objConfiguracaoWeb_Adm.limpar()
        CadSis.BotaoInicio(Me.ToolBotoes, Me.Frame)
        Me.Frame1.Enabled = False
        Me.Frame2.Enabled = False
    End Sub

    Private Sub Label40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label40.Click
        MsgBox("coloque o nome como notaeletronica para configuração do sistema nota fiscal serviços online!", vbInformation)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The test uses the password as typed, not the Crypt result used when saving.
        Dim retorno As String = CadSis.ConectaInternet(Me.Txthost_name.Text, Me.TxtUsuario.Text, Me.TxtSenha.Text, Me.TxtDataBase.Text, Me.TxtPorta.Text)

        ' Only an empty return counts as success; any other result shows nothing from this
        ' handler.
        If retorno = "" Then
            MsgBox("Conexão concluida com sucesso!")
        End If

    End Sub

    Private Sub TxtParam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtParam.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Button1.PerformClick()
        End Select
    End Sub
End Class
