<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmControleAcessoMenu
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlTopo = New System.Windows.Forms.Panel()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.lblGrupo = New System.Windows.Forms.Label()
        Me.cmbGrupo = New System.Windows.Forms.ComboBox()
        Me.btnNovoGrupo = New System.Windows.Forms.Button()
        Me.btnSalvarGrupo = New System.Windows.Forms.Button()
        Me.btnExcluirGrupo = New System.Windows.Forms.Button()
        Me.txtNomeGrupo = New System.Windows.Forms.TextBox()
        Me.lblNomeGrupo = New System.Windows.Forms.Label()
        Me.txtDescricaoGrupo = New System.Windows.Forms.TextBox()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.cmbAtivo = New System.Windows.Forms.ComboBox()
        Me.lblAtivo = New System.Windows.Forms.Label()
        Me.splitPrincipal = New System.Windows.Forms.SplitContainer()
        Me.grpUsuarios = New System.Windows.Forms.GroupBox()
        Me.lstUsuariosGrupo = New System.Windows.Forms.CheckedListBox()
        Me.btnSalvarUsuarios = New System.Windows.Forms.Button()
        Me.grpMenus = New System.Windows.Forms.GroupBox()
        Me.treeMenus = New System.Windows.Forms.TreeView()
        Me.pnlBotoesMenu = New System.Windows.Forms.Panel()
        Me.btnMarcarTodos = New System.Windows.Forms.Button()
        Me.btnDesmarcarTodos = New System.Windows.Forms.Button()
        Me.btnSalvarMenus = New System.Windows.Forms.Button()
        Me.pnlTopo.SuspendLayout()
        CType(Me.splitPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPrincipal.Panel1.SuspendLayout()
        Me.splitPrincipal.Panel2.SuspendLayout()
        Me.splitPrincipal.SuspendLayout()
        Me.grpUsuarios.SuspendLayout()
        Me.grpMenus.SuspendLayout()
        Me.pnlBotoesMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTopo
        '
        Me.pnlTopo.Controls.Add(Me.cmbAtivo)
        Me.pnlTopo.Controls.Add(Me.lblAtivo)
        Me.pnlTopo.Controls.Add(Me.txtDescricaoGrupo)
        Me.pnlTopo.Controls.Add(Me.lblDescricao)
        Me.pnlTopo.Controls.Add(Me.txtNomeGrupo)
        Me.pnlTopo.Controls.Add(Me.lblNomeGrupo)
        Me.pnlTopo.Controls.Add(Me.btnExcluirGrupo)
        Me.pnlTopo.Controls.Add(Me.btnSalvarGrupo)
        Me.pnlTopo.Controls.Add(Me.btnNovoGrupo)
        Me.pnlTopo.Controls.Add(Me.cmbGrupo)
        Me.pnlTopo.Controls.Add(Me.lblGrupo)
        Me.pnlTopo.Controls.Add(Me.lblTitulo)
        Me.pnlTopo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopo.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopo.Name = "pnlTopo"
        Me.pnlTopo.Size = New System.Drawing.Size(984, 110)
        Me.pnlTopo.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitulo.Location = New System.Drawing.Point(12, 9)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(318, 18)
        Me.lblTitulo.TabIndex = 0
        Me.lblTitulo.Text = "Controle de Acesso por Grupo e Menu"
        '
        'lblGrupo
        '
        Me.lblGrupo.AutoSize = True
        Me.lblGrupo.Location = New System.Drawing.Point(12, 42)
        Me.lblGrupo.Name = "lblGrupo"
        Me.lblGrupo.Size = New System.Drawing.Size(39, 13)
        Me.lblGrupo.TabIndex = 1
        Me.lblGrupo.Text = "Grupo:"
        '
        'cmbGrupo
        '
        Me.cmbGrupo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGrupo.FormattingEnabled = True
        Me.cmbGrupo.Location = New System.Drawing.Point(57, 39)
        Me.cmbGrupo.Name = "cmbGrupo"
        Me.cmbGrupo.Size = New System.Drawing.Size(260, 21)
        Me.cmbGrupo.TabIndex = 2
        '
        'btnNovoGrupo
        '
        Me.btnNovoGrupo.Location = New System.Drawing.Point(323, 37)
        Me.btnNovoGrupo.Name = "btnNovoGrupo"
        Me.btnNovoGrupo.Size = New System.Drawing.Size(75, 25)
        Me.btnNovoGrupo.TabIndex = 3
        Me.btnNovoGrupo.Text = "Novo"
        Me.btnNovoGrupo.UseVisualStyleBackColor = True
        '
        'btnSalvarGrupo
        '
        Me.btnSalvarGrupo.Location = New System.Drawing.Point(404, 37)
        Me.btnSalvarGrupo.Name = "btnSalvarGrupo"
        Me.btnSalvarGrupo.Size = New System.Drawing.Size(75, 25)
        Me.btnSalvarGrupo.TabIndex = 4
        Me.btnSalvarGrupo.Text = "Salvar"
        Me.btnSalvarGrupo.UseVisualStyleBackColor = True
        '
        'btnExcluirGrupo
        '
        Me.btnExcluirGrupo.Location = New System.Drawing.Point(485, 37)
        Me.btnExcluirGrupo.Name = "btnExcluirGrupo"
        Me.btnExcluirGrupo.Size = New System.Drawing.Size(75, 25)
        Me.btnExcluirGrupo.TabIndex = 5
        Me.btnExcluirGrupo.Text = "Excluir"
        Me.btnExcluirGrupo.UseVisualStyleBackColor = True
        '
        'txtNomeGrupo
        '
        Me.txtNomeGrupo.Location = New System.Drawing.Point(57, 73)
        Me.txtNomeGrupo.MaxLength = 100
        Me.txtNomeGrupo.Name = "txtNomeGrupo"
        Me.txtNomeGrupo.Size = New System.Drawing.Size(200, 20)
        Me.txtNomeGrupo.TabIndex = 7
        '
        'lblNomeGrupo
        '
        Me.lblNomeGrupo.AutoSize = True
        Me.lblNomeGrupo.Location = New System.Drawing.Point(12, 76)
        Me.lblNomeGrupo.Name = "lblNomeGrupo"
        Me.lblNomeGrupo.Size = New System.Drawing.Size(38, 13)
        Me.lblNomeGrupo.TabIndex = 6
        Me.lblNomeGrupo.Text = "Nome:"
        '
        'txtDescricaoGrupo
        '
        Me.txtDescricaoGrupo.Location = New System.Drawing.Point(327, 73)
        Me.txtDescricaoGrupo.MaxLength = 250
        Me.txtDescricaoGrupo.Name = "txtDescricaoGrupo"
        Me.txtDescricaoGrupo.Size = New System.Drawing.Size(320, 20)
        Me.txtDescricaoGrupo.TabIndex = 9
        '
        'lblDescricao
        '
        Me.lblDescricao.AutoSize = True
        Me.lblDescricao.Location = New System.Drawing.Point(263, 76)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(58, 13)
        Me.lblDescricao.TabIndex = 8
        Me.lblDescricao.Text = "Descrição:"
        '
        'cmbAtivo
        '
        Me.cmbAtivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivo.FormattingEnabled = True
        Me.cmbAtivo.Items.AddRange(New Object() {"S", "N"})
        Me.cmbAtivo.Location = New System.Drawing.Point(703, 73)
        Me.cmbAtivo.Name = "cmbAtivo"
        Me.cmbAtivo.Size = New System.Drawing.Size(50, 21)
        Me.cmbAtivo.TabIndex = 11
        '
        'lblAtivo
        '
        Me.lblAtivo.AutoSize = True
        Me.lblAtivo.Location = New System.Drawing.Point(663, 76)
        Me.lblAtivo.Name = "lblAtivo"
        Me.lblAtivo.Size = New System.Drawing.Size(34, 13)
        Me.lblAtivo.TabIndex = 10
        Me.lblAtivo.Text = "Ativo:"
        '
        'splitPrincipal
        '
        Me.splitPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPrincipal.Location = New System.Drawing.Point(0, 110)
        Me.splitPrincipal.Name = "splitPrincipal"
        '
        'splitPrincipal.Panel1
        '
        Me.splitPrincipal.Panel1.Controls.Add(Me.grpUsuarios)
        '
        'splitPrincipal.Panel2
        '
        Me.splitPrincipal.Panel2.Controls.Add(Me.grpMenus)
        Me.splitPrincipal.Size = New System.Drawing.Size(984, 451)
        Me.splitPrincipal.SplitterDistance = 330
        Me.splitPrincipal.TabIndex = 1
        '
        'grpUsuarios
        '
        Me.grpUsuarios.Controls.Add(Me.lstUsuariosGrupo)
        Me.grpUsuarios.Controls.Add(Me.btnSalvarUsuarios)
        Me.grpUsuarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpUsuarios.Location = New System.Drawing.Point(0, 0)
        Me.grpUsuarios.Name = "grpUsuarios"
        Me.grpUsuarios.Size = New System.Drawing.Size(330, 451)
        Me.grpUsuarios.TabIndex = 0
        Me.grpUsuarios.TabStop = False
        Me.grpUsuarios.Text = "Usuários do grupo"
        '
        'lstUsuariosGrupo
        '
        Me.lstUsuariosGrupo.CheckOnClick = True
        Me.lstUsuariosGrupo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstUsuariosGrupo.FormattingEnabled = True
        Me.lstUsuariosGrupo.Location = New System.Drawing.Point(3, 16)
        Me.lstUsuariosGrupo.Name = "lstUsuariosGrupo"
        Me.lstUsuariosGrupo.Size = New System.Drawing.Size(324, 397)
        Me.lstUsuariosGrupo.TabIndex = 0
        '
        'btnSalvarUsuarios
        '
        Me.btnSalvarUsuarios.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnSalvarUsuarios.Location = New System.Drawing.Point(3, 413)
        Me.btnSalvarUsuarios.Name = "btnSalvarUsuarios"
        Me.btnSalvarUsuarios.Size = New System.Drawing.Size(324, 35)
        Me.btnSalvarUsuarios.TabIndex = 1
        Me.btnSalvarUsuarios.Text = "Salvar usuários do grupo"
        Me.btnSalvarUsuarios.UseVisualStyleBackColor = True
        '
        'grpMenus
        '
        Me.grpMenus.Controls.Add(Me.treeMenus)
        Me.grpMenus.Controls.Add(Me.pnlBotoesMenu)
        Me.grpMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMenus.Location = New System.Drawing.Point(0, 0)
        Me.grpMenus.Name = "grpMenus"
        Me.grpMenus.Size = New System.Drawing.Size(650, 451)
        Me.grpMenus.TabIndex = 0
        Me.grpMenus.TabStop = False
        Me.grpMenus.Text = "Menus liberados para o grupo"
        '
        'treeMenus
        '
        Me.treeMenus.CheckBoxes = True
        Me.treeMenus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeMenus.Location = New System.Drawing.Point(3, 16)
        Me.treeMenus.Name = "treeMenus"
        Me.treeMenus.Size = New System.Drawing.Size(644, 397)
        Me.treeMenus.TabIndex = 0
        '
        'pnlBotoesMenu
        '
        Me.pnlBotoesMenu.Controls.Add(Me.btnSalvarMenus)
        Me.pnlBotoesMenu.Controls.Add(Me.btnDesmarcarTodos)
        Me.pnlBotoesMenu.Controls.Add(Me.btnMarcarTodos)
        Me.pnlBotoesMenu.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBotoesMenu.Location = New System.Drawing.Point(3, 413)
        Me.pnlBotoesMenu.Name = "pnlBotoesMenu"
        Me.pnlBotoesMenu.Size = New System.Drawing.Size(644, 35)
        Me.pnlBotoesMenu.TabIndex = 1
        '
        'btnMarcarTodos
        '
        Me.btnMarcarTodos.Location = New System.Drawing.Point(6, 5)
        Me.btnMarcarTodos.Name = "btnMarcarTodos"
        Me.btnMarcarTodos.Size = New System.Drawing.Size(110, 25)
        Me.btnMarcarTodos.TabIndex = 0
        Me.btnMarcarTodos.Text = "Marcar todos"
        Me.btnMarcarTodos.UseVisualStyleBackColor = True
        '
        'btnDesmarcarTodos
        '
        Me.btnDesmarcarTodos.Location = New System.Drawing.Point(122, 5)
        Me.btnDesmarcarTodos.Name = "btnDesmarcarTodos"
        Me.btnDesmarcarTodos.Size = New System.Drawing.Size(110, 25)
        Me.btnDesmarcarTodos.TabIndex = 1
        Me.btnDesmarcarTodos.Text = "Desmarcar todos"
        Me.btnDesmarcarTodos.UseVisualStyleBackColor = True
        '
        'btnSalvarMenus
        '
        Me.btnSalvarMenus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvarMenus.Location = New System.Drawing.Point(488, 5)
        Me.btnSalvarMenus.Name = "btnSalvarMenus"
        Me.btnSalvarMenus.Size = New System.Drawing.Size(150, 25)
        Me.btnSalvarMenus.TabIndex = 2
        Me.btnSalvarMenus.Text = "Salvar menus do grupo"
        Me.btnSalvarMenus.UseVisualStyleBackColor = True
        '
        'FrmControleAcessoMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.splitPrincipal)
        Me.Controls.Add(Me.pnlTopo)
        Me.Name = "FrmControleAcessoMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Acesso por Grupo e Menu"
        Me.pnlTopo.ResumeLayout(False)
        Me.pnlTopo.PerformLayout()
        Me.splitPrincipal.Panel1.ResumeLayout(False)
        Me.splitPrincipal.Panel2.ResumeLayout(False)
        CType(Me.splitPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPrincipal.ResumeLayout(False)
        Me.grpUsuarios.ResumeLayout(False)
        Me.grpMenus.ResumeLayout(False)
        Me.pnlBotoesMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTopo As System.Windows.Forms.Panel
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents lblGrupo As System.Windows.Forms.Label
    Friend WithEvents cmbGrupo As System.Windows.Forms.ComboBox
    Friend WithEvents btnNovoGrupo As System.Windows.Forms.Button
    Friend WithEvents btnSalvarGrupo As System.Windows.Forms.Button
    Friend WithEvents btnExcluirGrupo As System.Windows.Forms.Button
    Friend WithEvents txtNomeGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lblNomeGrupo As System.Windows.Forms.Label
    Friend WithEvents txtDescricaoGrupo As System.Windows.Forms.TextBox
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents cmbAtivo As System.Windows.Forms.ComboBox
    Friend WithEvents lblAtivo As System.Windows.Forms.Label
    Friend WithEvents splitPrincipal As System.Windows.Forms.SplitContainer
    Friend WithEvents grpUsuarios As System.Windows.Forms.GroupBox
    Friend WithEvents lstUsuariosGrupo As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnSalvarUsuarios As System.Windows.Forms.Button
    Friend WithEvents grpMenus As System.Windows.Forms.GroupBox
    Friend WithEvents treeMenus As System.Windows.Forms.TreeView
    Friend WithEvents pnlBotoesMenu As System.Windows.Forms.Panel
    Friend WithEvents btnMarcarTodos As System.Windows.Forms.Button
    Friend WithEvents btnDesmarcarTodos As System.Windows.Forms.Button
    Friend WithEvents btnSalvarMenus As System.Windows.Forms.Button

End Class
