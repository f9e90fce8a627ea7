''' <summary>
''' Register of the system's users (tb_usuario) through dbUsuario, in the manner of the other
''' register screens: the toolbar drives new, change, save, delete, cancel, browse and search
''' (BotaoInicio, BotaoNovoAlterar and BotaoPesquisa lock and unlock Frame). The login opens it
''' when no administrator exists yet.
''' </summary>
Public Class FrmUsuario
    ''' <summary>
    ''' Loading, saving, deleting, browsing and grid search for users all go through this object,
    ''' which also fills the form's fields.
    ''' </summary>
    Protected objUsuario As New dbUsuario
    ''' <summary>"" idle, "N" new record, "A" change.</summary>
    Dim Status As String = ""

    ''' <summary>
    ''' Fields are cleared before BotaoInicio, so the form opens idle with no record shown.
    ''' </summary>
    Private Sub FrmUsuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        objUsuario.limpar()
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtNovo_Click(sender As Object, e As EventArgs) Handles BtNovo.Click
        ' Status "N" makes the save run the duplicate user check; the signature picture is cleared
        ' apart from the fields.
        Status = "N"
        objUsuario.limpar()
        PBAssinatura.Image = Nothing
        BotaoNovoAlterar(ToolBotoes, Frame)
        TxtUsuario.Focus()
    End Sub

    Private Sub BtAlterar_Click(sender As Object, e As EventArgs) Handles BtAlterar.Click
        ' An empty user name means no record is loaded, so there is nothing to change.
        If TxtUsuario.Text = "" Then
            MsgBox("Registro Não Encontrado para Alteração!", MsgBoxStyle.OkOnly)
        Else
            Status = "A"
            BotaoNovoAlterar(ToolBotoes, Frame)
            ' The user name is the record's key.
            TxtUsuario.ReadOnly = True
            TxtSenha.Focus()
        End If
    End Sub

    Private Sub BtSalvar_Click(sender As Object, e As EventArgs) Handles BtSalvar.Click
        Try
            ' User and password are checked first; nothing is written when either is empty.
            If TxtUsuario.Text = "" Or TxtSenha.Text = "" Then
                MsgBox("Usuário e Senha Obrigatórios!", MsgBoxStyle.Critical)
                TxtUsuario.Focus()
                Exit Sub
            End If
            ' Only the exact texts "Sim" and "Não" pass, so any other typed text in the combo
            ' stops the save.
            If CmbAdm.Text <> "Sim" And CmbAdm.Text <> "Não" Then
                MsgBox("Informe se o usuário é Administrador!", MsgBoxStyle.Critical)
                CmbAdm.Focus()
                Exit Sub
            End If
            ' The duplicate check runs only for new records; on change the name is read-only, so
            ' the save writes to the same key.
            If Status = "N" Then
                If objUsuario.VerificaChave(TxtUsuario.Text) > 0 Then
                    MsgBox("Usuário já cadastrado!")
                    TxtUsuario.Focus()
                    Exit Sub
                End If
            End If
            ' Who deactivated the user is kept with the flag.
            Dim inativado_user As Integer = 0
            ' When CmbInativo is "S", the code in WkCodUsuario is stored, say 7 giving "7";
            ' otherwise the value sent is "0".
            If CmbInativo.Text = "S" Then inativado_user = WkCodUsuario
            objUsuario.Gravar(TxtUsuario.Text, TxtSenha.Text, TxtNome.Text, TxtCargo.Text, TxtDocumento.Text,
                              CmbAdm.Text, CmbAgua.Text, CmbInativo.Text, CStr(inativado_user))
            MsgBox("Usuário gravado com sucesso!", MsgBoxStyle.Information)
            Status = ""
            BotaoInicio(ToolBotoes, Frame)
        Catch ex As Exception
            ' The shared connection is closed here so a failed save does not leave it open for the
            ' next database call.
            conn.Close()
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub BtExcluir_Click(sender As Object, e As EventArgs) Handles BtExcluir.Click
        If TxtUsuario.Text <> "" Then
            If MsgBox("Confirma Exclusão do Registro Atual?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                objUsuario.DeletaRegistro(TxtUsuario.Text)
                objUsuario.limpar()
                PBAssinatura.Image = Nothing
            End If
            ' The toolbar returns to idle whether the deletion was confirmed or declined.
            BotaoInicio(ToolBotoes, Frame)
        Else
            MsgBox("Registro Não Encontrado para Exclusão!", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub BtCancela_Click(sender As Object, e As EventArgs) Handles BtCancela.Click
        ' Cancel does not reload the record; it clears the fields, so edits and the shown record
        ' are both dropped.
        Status = ""
        objUsuario.limpar()
        PBAssinatura.Image = Nothing
        BotaoInicio(ToolBotoes, Frame)
    End Sub

    Private Sub BtPrimeiro_Click(sender As Object, e As EventArgs) Handles BtPrimeiro.Click
        objUsuario.MovePrimeiro()
    End Sub

    Private Sub BtUltimo_Click(sender As Object, e As EventArgs) Handles BtUltimo.Click
        objUsuario.MoveUltimo()
    End Sub

    Private Sub BtAnterior_Click(sender As Object, e As EventArgs) Handles BtAnterior.Click
        ' Moving needs the current user name as the position, so with no record loaded the button
        ' does nothing.
        If TxtUsuario.Text <> "" Then objUsuario.MoveAnterior(TxtUsuario.Text)
    End Sub

    Private Sub BtProximo_Click(sender As Object, e As EventArgs) Handles BtProximo.Click
        If TxtUsuario.Text <> "" Then objUsuario.MoveProximo(TxtUsuario.Text)
    End Sub

    Private Sub BtPesquisar_Click(sender As Object, e As EventArgs) Handles BtPesquisar.Click
        If Not PainelConsulta.Visible Then
            ' Columns are cleared on opening so results from an earlier search do not show before
            ' a new one.
            DtGrid.Columns.Clear()
            PainelConsulta.Top = 30
            PainelConsulta.Left = 3
            BotaoPesquisa(ToolBotoes, Frame)
            PainelConsulta.Visible = True
            PainelConsulta.BringToFront()
        Else
            BotaoInicio(ToolBotoes, Frame)
            PainelConsulta.Visible = False
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' OptCodigo.Checked goes as the text "True" or "False" and chooses how the parameter is
        ' searched.
        objUsuario.AlimentaGrid(DtGrid, TxtParam.Text, CStr(OptCodigo.Checked))
    End Sub

    Private Sub TxtParam_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtParam.KeyDown
        If e.KeyCode = Keys.Enter Then Button1.PerformClick()
    End Sub

    Private Sub DtGrid_DoubleClick(sender As Object, e As EventArgs) Handles DtGrid.DoubleClick
        ' GetFirstRow gives -1 with no selected row; then nothing is loaded, but the panel still
        ' closes.
        Dim Linha As Integer = DtGrid.Rows.GetFirstRow(DataGridViewElementStates.Selected)
        If Linha > -1 Then
            ' The grid lists id, usuario, nome, ...: the user name is the key.
            objUsuario.Carregar(DtGrid.Rows(Linha).Cells(1).Value.ToString)
        End If
        BotaoInicio(ToolBotoes, Frame)
        PainelConsulta.Visible = False
    End Sub

    Private Sub BtLocalizar_Click(sender As Object, e As EventArgs) Handles BtLocalizar.Click
        Dim open As New OpenFileDialog
        open.Filter = "All Jpg files|*.jpg"
        open.Title = "Abrir Arq. Jpg"
        If open.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Image.FromFile keeps the chosen file open while the image is in use; StretchImage
            ' fits it to the box.
            PBAssinatura.Image = Image.FromFile(open.FileName)
            PBAssinatura.SizeMode = PictureBoxSizeMode.StretchImage
        End If
    End Sub

End Class
