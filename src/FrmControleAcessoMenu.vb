''' <summary>
''' A WinForms screen for keeping access groups: it edits a group's name, description and active
''' flag, links users to the group through a checked list, and picks which menu entries the group
''' gets through a checked tree built from the main window's menu strip. `idGrupoAtual` holds the
''' group on screen and is 0 while no saved group is loaded, so the user and menu save buttons
''' refuse to run until the group itself is saved. All reads and writes go through
''' `dbControleAcessoMenu`. Two flags stop the combo's binding events and the tree's own
''' `AfterCheck` events from re-entering the load and cascade code.
''' </summary>
Public Class FrmControleAcessoMenu
    Private objAcesso As New dbControleAcessoMenu
    Private idGrupoAtual As Integer = 0
    Private atualizandoCheck As Boolean = False
    Private carregandoCombo As Boolean = False

    Private Sub FrmControleAcessoMenu_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' When the check fails, the form closes and `Exit Sub` skips the loads below, which would
        ' otherwise query tables that are not there.
        If Not dbControleAcessoMenu.TabelasExistem() Then
            MsgBox("As tabelas do novo controle ainda não existem neste banco." & vbCrLf & _
                   "Execute o script Scripts\tb_controle_acesso_menu.sql e abra a tela novamente.", MsgBoxStyle.Exclamation)
            Me.Close()
            Exit Sub
        End If

        cmbAtivo.SelectedIndex = 0
        ' The user list must be filled before the groups load, because loading the first group
        ' ticks its users in this list and finds nothing to tick if the list is still empty.
        CarregarListaUsuarios()
        CarregarGrupos()
        CarregarArvoreMenus()

    End Sub

    Private Sub CarregarGrupos()
        ' Setting `DataSource` and the members raises `SelectedIndexChanged`; the flag makes
        ' `CarregarGrupoSelecionado` ignore those events until binding is finished.
        carregandoCombo = True
        Dim dtGrupos As DataTable = objAcesso.ListarGrupos()
        cmbGrupo.DataSource = dtGrupos
        cmbGrupo.DisplayMember = "nome"
        cmbGrupo.ValueMember = "id"
        carregandoCombo = False

        ' With at least one group, the first is shown; with none, the form is left blank as a new
        ' group with `idGrupoAtual` at 0.
        If dtGrupos.Rows.Count > 0 Then
            cmbGrupo.SelectedIndex = 0
            CarregarGrupoSelecionado()
        Else
            NovoGrupo()
        End If
    End Sub

    Private Sub CarregarListaUsuarios()
        lstUsuariosGrupo.Items.Clear()

        Dim dtUsuarios As DataTable = objAcesso.ListarUsuarios()
        For Each LinhaUsuario As DataRow In dtUsuarios.Rows
            Dim textoUsuario As String = Convert.ToString(LinhaUsuario("nome")) & _
                                         " (" & Convert.ToString(LinhaUsuario("usuario")) & ")"
            ' Each item starts unchecked, and `UsuarioListaItem.ToString` supplies the text shown,
            ' for example "Ana (ana)".
            lstUsuariosGrupo.Items.Add(
                New UsuarioListaItem(Convert.ToInt32(LinhaUsuario("id")), textoUsuario),
                False)
        Next
    End Sub

    Private Sub CarregarArvoreMenus()
        ' The dictionary ignores case in its keys; for a new group (id 0) it stays empty and no
        ' query is made.
        Dim menusLiberados As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
        If idGrupoAtual > 0 Then
            menusLiberados = objAcesso.ListarMenusDoGrupo(idGrupoAtual)
        End If

        dbControleAcessoMenu.MontarArvoreMenu(treeMenus, MdiPrincipal.MenuStrip1, menusLiberados)
    End Sub

    Private Sub CarregarGrupoSelecionado()
        ' If the value cannot be converted, the method returns with `idGrupoAtual` unchanged,
        ' because the failed assignment never happens.
        If carregandoCombo OrElse cmbGrupo.SelectedValue Is Nothing Then Exit Sub

        Try
            idGrupoAtual = Convert.ToInt32(cmbGrupo.SelectedValue)
        Catch
            Exit Sub
        End Try

        ' The name, description and active text are read from the bound table already in memory
        ' rather than queried again.
        Dim dtGrupos As DataTable = CType(cmbGrupo.DataSource, DataTable)
        For Each LinhaGrupo As DataRow In dtGrupos.Rows
            If Convert.ToInt32(LinhaGrupo("id")) = idGrupoAtual Then
                txtNomeGrupo.Text = Convert.ToString(LinhaGrupo("nome"))
                txtDescricaoGrupo.Text = Convert.ToString(LinhaGrupo("descricao"))
                cmbAtivo.Text = Convert.ToString(LinhaGrupo("ativo"))
                Exit For
            End If
        Next

        MarcarUsuariosDoGrupo()
        CarregarArvoreMenus()
    End Sub

    Private Sub MarcarUsuariosDoGrupo()
        Dim dtVinculo As DataTable = objAcesso.ListarUsuariosDoGrupo(idGrupoAtual)
        Dim idsVinculados As New HashSet(Of Integer)
        For Each LinhaVinculo As DataRow In dtVinculo.Rows
            idsVinculados.Add(Convert.ToInt32(LinhaVinculo("id")))
        Next

        ' Every user is set, not only the linked ones, so ticks left over from the previously
        ' shown group are cleared.
        For i As Integer = 0 To lstUsuariosGrupo.Items.Count - 1
            Dim itemUsuario As UsuarioListaItem = CType(lstUsuariosGrupo.Items(i), UsuarioListaItem)
            lstUsuariosGrupo.SetItemChecked(i, idsVinculados.Contains(itemUsuario.Id))
        Next
    End Sub

    ''' <summary>
    ''' Resets to an unsaved group: with `idGrupoAtual` at 0 the tree is rebuilt with nothing from
    ''' the database.
    ''' </summary>
    Private Sub NovoGrupo()
        idGrupoAtual = 0
        txtNomeGrupo.Text = ""
        txtDescricaoGrupo.Text = ""
        cmbAtivo.SelectedIndex = 0

        For i As Integer = 0 To lstUsuariosGrupo.Items.Count - 1
            lstUsuariosGrupo.SetItemChecked(i, False)
        Next

        CarregarArvoreMenus()
        txtNomeGrupo.Focus()
    End Sub

    Private Sub cmbGrupo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGrupo.SelectedIndexChanged
        CarregarGrupoSelecionado()
    End Sub

    Private Sub btnNovoGrupo_Click(sender As Object, e As EventArgs) Handles btnNovoGrupo.Click
        NovoGrupo()
    End Sub

    Private Sub btnSalvarGrupo_Click(sender As Object, e As EventArgs) Handles btnSalvarGrupo.Click
        If Trim(txtNomeGrupo.Text) = "" Then
            MsgBox("Informe o nome do grupo.", MsgBoxStyle.Exclamation)
            txtNomeGrupo.Focus()
            Exit Sub
        End If

        Try
            ' `idGrupoAtual` is passed in and replaced by the id that `GravarGrupo` returns.
            idGrupoAtual = objAcesso.GravarGrupo(idGrupoAtual, _
                                                 Trim(txtNomeGrupo.Text), _
                                                 Trim(txtDescricaoGrupo.Text), _
                                                 cmbAtivo.Text)
            ' The id is copied because `CarregarGrupos` reselects the first group and overwrites
            ' `idGrupoAtual`. For example, saving group 7 when the first group is 3 leaves it at 3
            ' until the `SelectedValue` assignment raises `SelectedIndexChanged` and reloads group
            ' 7.
            Dim idGrupoGravado As Integer = idGrupoAtual
            MsgBox("Grupo gravado com sucesso.", MsgBoxStyle.Information)
            CarregarGrupos()
            cmbGrupo.SelectedValue = idGrupoGravado
        Catch ex As Exception
            MsgBox("Erro ao gravar grupo: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnExcluirGrupo_Click(sender As Object, e As EventArgs) Handles btnExcluirGrupo.Click
        If idGrupoAtual = 0 Then
            MsgBox("Selecione um grupo para excluir.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Only an explicit No cancels; Yes goes on to the delete.
        If MsgBox("Excluir o grupo e suas permissões?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Try
            objAcesso.ExcluirGrupo(idGrupoAtual)
            MsgBox("Grupo excluído.", MsgBoxStyle.Information)
            ' After the delete, the screen moves to the first remaining group, or to a blank new
            ' group when none remain.
            CarregarGrupos()
        Catch ex As Exception
            MsgBox("Erro ao excluir grupo: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnSalvarUsuarios_Click(sender As Object, e As EventArgs) Handles btnSalvarUsuarios.Click
        If idGrupoAtual = 0 Then
            MsgBox("Salve o grupo antes de vincular usuários.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Dim idsSelecionados As New List(Of Integer)
        ' Only ticked items are collected, and the whole list is handed to `GravarUsuariosDoGrupo`
        ' for this group.
        For Each itemMarcado As Object In lstUsuariosGrupo.CheckedItems
            Dim usuarioMarcado As UsuarioListaItem = CType(itemMarcado, UsuarioListaItem)
            idsSelecionados.Add(usuarioMarcado.Id)
        Next

        Try
            objAcesso.GravarUsuariosDoGrupo(idGrupoAtual, idsSelecionados)
            MsgBox("Usuários do grupo atualizados.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro ao gravar usuários: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnSalvarMenus_Click(sender As Object, e As EventArgs) Handles btnSalvarMenus.Click
        If idGrupoAtual = 0 Then
            MsgBox("Salve o grupo antes de gravar os menus.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Try
            ' The marked entries are read from the tree as it stands on screen, so unsaved ticks
            ' are what get stored.
            Dim listaMenus As List(Of MenuPermissaoItem) = dbControleAcessoMenu.ColetarMenusMarcados(treeMenus)
            objAcesso.GravarMenusDoGrupo(idGrupoAtual, listaMenus)
            MsgBox("Menus do grupo atualizados." & vbCrLf & _
                   "Os usuários precisam entrar novamente para ver o menu novo.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro ao gravar menus: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub btnMarcarTodos_Click(sender As Object, e As EventArgs) Handles btnMarcarTodos.Click
        ' Setting `Checked` in code raises `AfterCheck` for each node; the flag makes the handler
        ' skip them, because `MarcarFilhos` is called here directly for every top-level node.
        atualizandoCheck = True
        For Each noSuperior As TreeNode In treeMenus.Nodes
            noSuperior.Checked = True
            dbControleAcessoMenu.MarcarFilhos(noSuperior, True)
        Next
        atualizandoCheck = False
    End Sub

    Private Sub btnDesmarcarTodos_Click(sender As Object, e As EventArgs) Handles btnDesmarcarTodos.Click
        atualizandoCheck = True
        For Each noSuperior As TreeNode In treeMenus.Nodes
            noSuperior.Checked = False
            dbControleAcessoMenu.MarcarFilhos(noSuperior, False)
        Next
        atualizandoCheck = False
    End Sub

    ''' <summary>
    ''' For a user's tick, `MarcarFilhos` and `AtualizarPai` are called with the node. The flag is
    ''' held meanwhile so that the `AfterCheck` events those changes raise exit at the first line
    ''' instead of recursing.
    ''' </summary>
    Private Sub treeMenus_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles treeMenus.AfterCheck
        If atualizandoCheck Then Exit Sub

        atualizandoCheck = True
        dbControleAcessoMenu.MarcarFilhos(e.Node, e.Node.Checked)
        dbControleAcessoMenu.AtualizarPai(e.Node)
        atualizandoCheck = False
    End Sub

    ''' <summary>
    ''' `Id` is what `MarcarUsuariosDoGrupo` matches against linked ids and what
    ''' `btnSalvarUsuarios_Click` saves, while `Texto` is only for display.
    ''' </summary>
    Private Class UsuarioListaItem
        Public Property Id As Integer
        Public Property Texto As String

        Public Sub New(idUsuario As Integer, textoUsuario As String)
            Id = idUsuario
            Texto = textoUsuario
        End Sub

        Public Overrides Function ToString() As String
            Return Texto
        End Function
    End Class
End Class
