<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUsuario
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtUsuario = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSenha = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtNome = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCargo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtDocumento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmbAdm = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CmbAgua = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbInativo = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PBAssinatura = New System.Windows.Forms.PictureBox()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtParam = New System.Windows.Forms.TextBox()
        Me.OptCodigo = New System.Windows.Forms.RadioButton()
        Me.OptDescricao = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.PBAssinatura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(660, 25)
        Me.ToolBotoes.TabIndex = 14
        Me.ToolBotoes.Text = "ToolStrip1"
        '
        'BtNovo
        '
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Text = "Novo"
        Me.BtNovo.ToolTipText = "Incluir Novo Registro"
        '
        'BtAlterar
        '
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Text = "Alterar"
        Me.BtAlterar.ToolTipText = "Alterar um registro"
        '
        'BtSalvar
        '
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Text = "Salvar"
        Me.BtSalvar.ToolTipText = "Salvar Registro"
        '
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Text = "Excluir"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        '
        'BtCancela
        '
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Text = "Cancelar"
        Me.BtCancela.ToolTipText = "Cancela Operação"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtUltimo
        '
        Me.BtUltimo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Text = "Último"
        Me.BtUltimo.ToolTipText = "Mover para o Último"
        '
        'BtProximo
        '
        Me.BtProximo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Text = "Próximo"
        Me.BtProximo.ToolTipText = "Mover para o Próximo"
        '
        'BtAnterior
        '
        Me.BtAnterior.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Text = "Anterior"
        Me.BtAnterior.ToolTipText = "Mover para o Anterior"
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Text = "Primeiro"
        Me.BtPrimeiro.ToolTipText = "Mover para o Primeiro"
        '
        'BtPesquisar
        '
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Text = "Pesquisar"
        Me.BtPesquisar.ToolTipText = "Pesquisa Itens Cadastrado"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.TxtUsuario)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtSenha)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtNome)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtCargo)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtDocumento)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.CmbAdm)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.CmbAgua)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.CmbInativo)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.PBAssinatura)
        Me.Frame.Controls.Add(Me.BtLocalizar)
        Me.Frame.Location = New System.Drawing.Point(3, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(653, 325)
        Me.Frame.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 10)
        Me.Label1.Text = "Usuário"
        Me.Label1.Name = "Label1"
        '
        'TxtUsuario
        '
        Me.TxtUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUsuario.Location = New System.Drawing.Point(18, 29)
        Me.TxtUsuario.MaxLength = 25
        Me.TxtUsuario.Size = New System.Drawing.Size(150, 22)
        Me.TxtUsuario.TabIndex = 1
        Me.TxtUsuario.Name = "TxtUsuario"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(185, 10)
        Me.Label2.Text = "Senha"
        Me.Label2.Name = "Label2"
        '
        'TxtSenha
        '
        Me.TxtSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSenha.Location = New System.Drawing.Point(188, 29)
        Me.TxtSenha.MaxLength = 25
        Me.TxtSenha.Size = New System.Drawing.Size(150, 22)
        Me.TxtSenha.TabIndex = 2
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Name = "TxtSenha"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(15, 60)
        Me.Label3.Text = "Nome"
        Me.Label3.Name = "Label3"
        '
        'TxtNome
        '
        Me.TxtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNome.Location = New System.Drawing.Point(18, 79)
        Me.TxtNome.MaxLength = 150
        Me.TxtNome.Size = New System.Drawing.Size(500, 22)
        Me.TxtNome.TabIndex = 3
        Me.TxtNome.Name = "TxtNome"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 110)
        Me.Label4.Text = "Cargo"
        Me.Label4.Name = "Label4"
        '
        'TxtCargo
        '
        Me.TxtCargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCargo.Location = New System.Drawing.Point(18, 129)
        Me.TxtCargo.MaxLength = 150
        Me.TxtCargo.Size = New System.Drawing.Size(320, 22)
        Me.TxtCargo.TabIndex = 4
        Me.TxtCargo.Name = "TxtCargo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(350, 110)
        Me.Label5.Text = "Documento"
        Me.Label5.Name = "Label5"
        '
        'TxtDocumento
        '
        Me.TxtDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDocumento.Location = New System.Drawing.Point(353, 129)
        Me.TxtDocumento.MaxLength = 150
        Me.TxtDocumento.Size = New System.Drawing.Size(165, 22)
        Me.TxtDocumento.TabIndex = 5
        Me.TxtDocumento.Name = "TxtDocumento"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 160)
        Me.Label6.Text = "Administrador"
        Me.Label6.Name = "Label6"
        '
        'CmbAdm
        '
        Me.CmbAdm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAdm.FormattingEnabled = True
        Me.CmbAdm.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbAdm.Location = New System.Drawing.Point(18, 179)
        Me.CmbAdm.Size = New System.Drawing.Size(100, 24)
        Me.CmbAdm.TabIndex = 6
        Me.CmbAdm.Name = "CmbAdm"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(135, 160)
        Me.Label7.Text = "Usuário Água"
        Me.Label7.Name = "Label7"
        '
        'CmbAgua
        '
        Me.CmbAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAgua.FormattingEnabled = True
        Me.CmbAgua.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbAgua.Location = New System.Drawing.Point(138, 179)
        Me.CmbAgua.Size = New System.Drawing.Size(100, 24)
        Me.CmbAgua.TabIndex = 7
        Me.CmbAgua.Name = "CmbAgua"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(255, 160)
        Me.Label8.Text = "Inativo"
        Me.Label8.Name = "Label8"
        '
        'CmbInativo
        '
        Me.CmbInativo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbInativo.FormattingEnabled = True
        Me.CmbInativo.Items.AddRange(New Object() {"N", "S"})
        Me.CmbInativo.Location = New System.Drawing.Point(258, 179)
        Me.CmbInativo.Size = New System.Drawing.Size(60, 24)
        Me.CmbInativo.TabIndex = 8
        Me.CmbInativo.Name = "CmbInativo"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 210)
        Me.Label9.Text = "Assinatura"
        Me.Label9.Name = "Label9"
        '
        'PBAssinatura
        '
        Me.PBAssinatura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBAssinatura.Location = New System.Drawing.Point(18, 229)
        Me.PBAssinatura.Size = New System.Drawing.Size(300, 80)
        Me.PBAssinatura.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBAssinatura.TabStop = False
        Me.PBAssinatura.Name = "PBAssinatura"
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Location = New System.Drawing.Point(330, 229)
        Me.BtLocalizar.Size = New System.Drawing.Size(90, 25)
        Me.BtLocalizar.TabIndex = 9
        Me.BtLocalizar.Text = "Localizar"
        Me.BtLocalizar.UseVisualStyleBackColor = True
        Me.BtLocalizar.Name = "BtLocalizar"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.Label10)
        Me.PainelConsulta.Controls.Add(Me.TxtParam)
        Me.PainelConsulta.Controls.Add(Me.OptCodigo)
        Me.PainelConsulta.Controls.Add(Me.OptDescricao)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(670, 28)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(653, 325)
        Me.PainelConsulta.TabIndex = 15
        Me.PainelConsulta.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 8)
        Me.Label10.Text = "Pesquisar"
        Me.Label10.Name = "Label10"
        '
        'TxtParam
        '
        Me.TxtParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParam.Location = New System.Drawing.Point(10, 27)
        Me.TxtParam.Size = New System.Drawing.Size(300, 22)
        Me.TxtParam.TabIndex = 0
        Me.TxtParam.Name = "TxtParam"
        '
        'OptCodigo
        '
        Me.OptCodigo.AutoSize = True
        Me.OptCodigo.Checked = True
        Me.OptCodigo.Location = New System.Drawing.Point(320, 30)
        Me.OptCodigo.TabIndex = 1
        Me.OptCodigo.TabStop = True
        Me.OptCodigo.Text = "Usuário"
        Me.OptCodigo.UseVisualStyleBackColor = True
        Me.OptCodigo.Name = "OptCodigo"
        '
        'OptDescricao
        '
        Me.OptDescricao.AutoSize = True
        Me.OptDescricao.Location = New System.Drawing.Point(390, 30)
        Me.OptDescricao.TabIndex = 2
        Me.OptDescricao.Text = "Nome"
        Me.OptDescricao.UseVisualStyleBackColor = True
        Me.OptDescricao.Name = "OptDescricao"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(455, 26)
        Me.Button1.Size = New System.Drawing.Size(85, 25)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Consultar"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Name = "Button1"
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(10, 58)
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(630, 260)
        Me.DtGrid.TabIndex = 4
        Me.DtGrid.Name = "DtGrid"
        '
        'FrmUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(660, 358)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Usuários"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.PBAssinatura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents BtNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtCancela As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtNome As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCargo As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbAdm As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbAgua As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmbInativo As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PBAssinatura As System.Windows.Forms.PictureBox
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtParam As System.Windows.Forms.TextBox
    Friend WithEvents OptCodigo As System.Windows.Forms.RadioButton
    Friend WithEvents OptDescricao As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
End Class
