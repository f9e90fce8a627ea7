<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAprovaContribuinte
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAprovaContribuinte))
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cpf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cnpj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.imprimir = New System.Windows.Forms.DataGridViewImageColumn()
        Me.aprovar = New System.Windows.Forms.DataGridViewImageColumn()
        Me.recusar = New System.Windows.Forms.DataGridViewImageColumn()
        Me.timerGrid = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaRecusados = New System.Windows.Forms.RadioButton()
        Me.RaAprovados = New System.Windows.Forms.RadioButton()
        Me.RaAguardando = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnPermissaoUsuario = New System.Windows.Forms.Button()
        Me.btnAtualizar = New System.Windows.Forms.Button()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.AllowUserToResizeColumns = False
        Me.DtGrid.AllowUserToResizeRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.codigo, Me.nome, Me.cpf, Me.rg, Me.cnpj, Me.email, Me.tipo, Me.imprimir, Me.aprovar, Me.recusar})
        Me.DtGrid.Location = New System.Drawing.Point(12, 61)
        Me.DtGrid.MultiSelect = False
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.RowHeadersVisible = False
        Me.DtGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(943, 307)
        Me.DtGrid.TabIndex = 2
        '
        'codigo
        '
        Me.codigo.HeaderText = "Código"
        Me.codigo.Name = "codigo"
        Me.codigo.ReadOnly = True
        '
        'nome
        '
        Me.nome.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.nome.HeaderText = "Nome"
        Me.nome.Name = "nome"
        Me.nome.ReadOnly = True
        '
        'cpf
        '
        Me.cpf.HeaderText = "CPF"
        Me.cpf.Name = "cpf"
        Me.cpf.ReadOnly = True
        '
        'rg
        '
        Me.rg.HeaderText = "RG"
        Me.rg.Name = "rg"
        Me.rg.ReadOnly = True
        '
        'cnpj
        '
        Me.cnpj.HeaderText = "CNPJ"
        Me.cnpj.Name = "cnpj"
        Me.cnpj.ReadOnly = True
        '
        'email
        '
        Me.email.HeaderText = "Email"
        Me.email.Name = "email"
        Me.email.ReadOnly = True
        Me.email.Visible = False
        '
        'tipo
        '
        Me.tipo.HeaderText = "Tipo Contribuinte"
        Me.tipo.Name = "tipo"
        Me.tipo.ReadOnly = True
        '
        'imprimir
        '
        Me.imprimir.HeaderText = ""
        Me.imprimir.Image = My.Resources.Resources.ico_imprimir4
        Me.imprimir.Name = "imprimir"
        Me.imprimir.ReadOnly = True
        Me.imprimir.Width = 50
        '
        'aprovar
        '
        Me.aprovar.HeaderText = ""
        Me.aprovar.Image = My.Resources.Resources.icon_primary_confirma
        Me.aprovar.Name = "aprovar"
        Me.aprovar.ReadOnly = True
        Me.aprovar.Width = 50
        '
        'recusar
        '
        Me.recusar.HeaderText = ""
        Me.recusar.Image = My.Resources.Resources.cancelar
        Me.recusar.Name = "recusar"
        Me.recusar.ReadOnly = True
        Me.recusar.Width = 50
        '
        'timerGrid
        '
        Me.timerGrid.Enabled = True
        Me.timerGrid.Interval = 300000
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaRecusados)
        Me.GroupBox1.Controls.Add(Me.RaAprovados)
        Me.GroupBox1.Controls.Add(Me.RaAguardando)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(411, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Situação"
        '
        'RaRecusados
        '
        Me.RaRecusados.AutoSize = True
        Me.RaRecusados.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaRecusados.Location = New System.Drawing.Point(310, 19)
        Me.RaRecusados.Name = "RaRecusados"
        Me.RaRecusados.Size = New System.Drawing.Size(96, 20)
        Me.RaRecusados.TabIndex = 2
        Me.RaRecusados.Text = "Recusados"
        Me.RaRecusados.UseVisualStyleBackColor = True
        '
        'RaAprovados
        '
        Me.RaAprovados.AutoSize = True
        Me.RaAprovados.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaAprovados.Location = New System.Drawing.Point(174, 19)
        Me.RaAprovados.Name = "RaAprovados"
        Me.RaAprovados.Size = New System.Drawing.Size(93, 20)
        Me.RaAprovados.TabIndex = 1
        Me.RaAprovados.Text = "Aprovados"
        Me.RaAprovados.UseVisualStyleBackColor = True
        '
        'RaAguardando
        '
        Me.RaAguardando.AutoSize = True
        Me.RaAguardando.Checked = True
        Me.RaAguardando.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaAguardando.Location = New System.Drawing.Point(6, 19)
        Me.RaAguardando.Name = "RaAguardando"
        Me.RaAguardando.Size = New System.Drawing.Size(149, 20)
        Me.RaAguardando.TabIndex = 0
        Me.RaAguardando.TabStop = True
        Me.RaAguardando.Text = "Aguardando Análise"
        Me.RaAguardando.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.ico_imprimir
        Me.PictureBox1.Location = New System.Drawing.Point(12, 20)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.icon_primary_confirma
        Me.PictureBox2.Location = New System.Drawing.Point(170, 20)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.cancelar1
        Me.PictureBox3.Location = New System.Drawing.Point(326, 20)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(38, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Imprimir Solicitação"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(196, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Aprovar Solicitação"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(353, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Reprovar Solicitação"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.PictureBox3)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(462, 379)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(493, 48)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Legenda"
        '
        'btnPermissaoUsuario
        '
        Me.btnPermissaoUsuario.BackColor = System.Drawing.Color.MidnightBlue
        Me.btnPermissaoUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPermissaoUsuario.ForeColor = System.Drawing.Color.White
        Me.btnPermissaoUsuario.Location = New System.Drawing.Point(11, 385)
        Me.btnPermissaoUsuario.Name = "btnPermissaoUsuario"
        Me.btnPermissaoUsuario.Size = New System.Drawing.Size(118, 42)
        Me.btnPermissaoUsuario.TabIndex = 3
        Me.btnPermissaoUsuario.Text = "Permissão de usuário"
        Me.btnPermissaoUsuario.UseVisualStyleBackColor = False
        '
        'btnAtualizar
        '
        Me.btnAtualizar.BackColor = System.Drawing.Color.Transparent
        Me.btnAtualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtualizar.Location = New System.Drawing.Point(428, 22)
        Me.btnAtualizar.Name = "btnAtualizar"
        Me.btnAtualizar.Size = New System.Drawing.Size(108, 29)
        Me.btnAtualizar.TabIndex = 1
        Me.btnAtualizar.Text = "Atualizar Lista"
        Me.btnAtualizar.UseVisualStyleBackColor = False
        '
        'FrmAprovaContribuinte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(967, 436)
        Me.Controls.Add(Me.btnAtualizar)
        Me.Controls.Add(Me.btnPermissaoUsuario)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DtGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAprovaContribuinte"
        Me.Text = "Aprova Contribuinte"
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents timerGrid As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaRecusados As System.Windows.Forms.RadioButton
    Friend WithEvents RaAprovados As System.Windows.Forms.RadioButton
    Friend WithEvents RaAguardando As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents codigo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cpf As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cnpj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents email As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents imprimir As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents aprovar As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents recusar As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents btnPermissaoUsuario As System.Windows.Forms.Button
    Friend WithEvents btnAtualizar As System.Windows.Forms.Button
End Class
