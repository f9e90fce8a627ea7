''' <summary>
''' Permissions of a user screen by screen (Utilitários > Controle de Usuário): the program's
''' screens (tb_formularios) with, for the chosen user, the ones released and the actions allowed
''' on each (tb_controle_formulario, read at login by dbLogin.VerificaControleFormulario and by
''' CadSis.VerificaFormulario/VerificaFormularioAcao). dbControleUsuario (ControleUsuario.vb) fills
''' and reads this form's default instance.
''' </summary>
Public Class FrmControleUsuario
    Protected objControleUsuario As New dbControleUsuario
    ''' <summary>True while the user combo is being bound, whose SelectedIndexChanged is then ignored.</summary>
    Dim carregando As Boolean = False

    Private Sub FrmControleUsuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        carregando = True
        objControleUsuario.AlimentaUsuario()
        carregando = False
        objControleUsuario.contaTotal()
        CarregarUsuario()
    End Sub

    ''' <summary>Every screen unticked, then the chosen user's permissions ticked.</summary>
    Private Sub CarregarUsuario()
        objControleUsuario.alimentaGrid()
        If cmbUsuario.SelectedValue IsNot Nothing AndAlso IsNumeric(cmbUsuario.SelectedValue) Then
            objControleUsuario.carregaPermissoes(CInt(cmbUsuario.SelectedValue))
        End If
        objControleUsuario.contaSelecionado()
    End Sub

    Private Sub cmbUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUsuario.SelectedIndexChanged
        If Not carregando Then CarregarUsuario()
    End Sub

    Private Sub GridItens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GridItens.CellContentClick
        ' A ticked box counts at once, not only when the cell is left.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = seleciona.Index Then
            GridItens.EndEdit()
            objControleUsuario.contaSelecionado()
        End If
    End Sub

    Private Sub BtMarcar_Click(sender As Object, e As EventArgs) Handles BtMarcar.Click
        objControleUsuario.MarcarTodos(True)
    End Sub

    Private Sub BtDesmarcar_Click(sender As Object, e As EventArgs) Handles BtDesmarcar.Click
        objControleUsuario.DesmarcaTodos()
    End Sub

    ''' <summary>The user's permissions are replaced by the ticked rows.</summary>
    Private Sub BtGravar_Click(sender As Object, e As EventArgs) Handles BtGravar.Click
        If cmbUsuario.SelectedValue Is Nothing OrElse Not IsNumeric(cmbUsuario.SelectedValue) Then
            MsgBox("Selecione o usuário!", MsgBoxStyle.Exclamation)
            cmbUsuario.Focus()
            Exit Sub
        End If
        GridItens.EndEdit()
        Try
            objControleUsuario.deletaDadosUsuario(CInt(cmbUsuario.SelectedValue))
            MsgBox(objControleUsuario.gravar(CInt(cmbUsuario.SelectedValue)), MsgBoxStyle.Information)
        Catch ex As Exception
            conn.Close()
            MsgBox("Erro na Gravação!" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the program's screens again in tb_formularios: each form class under the name its
    ''' instances carry (Me.Name, the key of the permission checks) and its caption.
    ''' </summary>
    Private Sub BtFormularios_Click(sender As Object, e As EventArgs) Handles BtFormularios.Click
        If MsgBox("Atualizar a lista de telas do sistema?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Cursor = Cursors.WaitCursor
        objControleUsuario.deletaFormularios()
        Dim tipos = GetType(FrmControleUsuario).Assembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(Form)) AndAlso Not t.IsAbstract).OrderBy(Function(t) t.Name)
        For Each tipo In tipos
            Dim nome As String = tipo.Name, texto As String = tipo.Name
            Try
                Using f As Form = CType(Activator.CreateInstance(tipo), Form)
                    If f.Name <> "" Then nome = f.Name
                    If f.Text <> "" Then texto = f.Text
                End Using
            Catch ex As Exception
            End Try
            objControleUsuario.gravaFormularios(nome, texto)
            Application.DoEvents()
        Next
        Cursor = Cursors.Default
        objControleUsuario.contaTotal()
        CarregarUsuario()
    End Sub

End Class
