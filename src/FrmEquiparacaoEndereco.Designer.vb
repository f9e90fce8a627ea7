<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEquiparacaoEndereco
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaFiscalBase = New System.Windows.Forms.RadioButton()
        Me.RaAguaBase = New System.Windows.Forms.RadioButton()
        Me.RaIptuBase = New System.Windows.Forms.RadioButton()
        Me.GrIptu = New System.Windows.Forms.GroupBox()
        Me.ChNaoVinculado = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.TxtCod_Logradouro = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.RaConstrucao = New System.Windows.Forms.RadioButton()
        Me.RaTerreno = New System.Windows.Forms.RadioButton()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaCompFiscal = New System.Windows.Forms.RadioButton()
        Me.RaCompAgua = New System.Windows.Forms.RadioButton()
        Me.RaCompIptu = New System.Windows.Forms.RadioButton()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.endereco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.base = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contribuinte_base = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro_base = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vinculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contribuinte_vinculo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro_vinculado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vincular = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.vinculado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GrIptu.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaFiscalBase)
        Me.GroupBox1.Controls.Add(Me.RaAguaBase)
        Me.GroupBox1.Controls.Add(Me.RaIptuBase)
        Me.GroupBox1.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(7, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 49)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CADASTRO BASE"
        '
        'RaFiscalBase
        '
        Me.RaFiscalBase.AutoSize = True
        Me.RaFiscalBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaFiscalBase.Location = New System.Drawing.Point(115, 16)
        Me.RaFiscalBase.Name = "RaFiscalBase"
        Me.RaFiscalBase.Size = New System.Drawing.Size(96, 22)
        Me.RaFiscalBase.TabIndex = 2
        Me.RaFiscalBase.TabStop = True
        Me.RaFiscalBase.Text = "F I S C A L"
        Me.RaFiscalBase.UseVisualStyleBackColor = True
        '
        'RaAguaBase
        '
        Me.RaAguaBase.AutoSize = True
        Me.RaAguaBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaAguaBase.Location = New System.Drawing.Point(4, 16)
        Me.RaAguaBase.Name = "RaAguaBase"
        Me.RaAguaBase.Size = New System.Drawing.Size(79, 22)
        Me.RaAguaBase.TabIndex = 1
        Me.RaAguaBase.TabStop = True
        Me.RaAguaBase.Text = "A G U A"
        Me.RaAguaBase.UseVisualStyleBackColor = True
        '
        'RaIptuBase
        '
        Me.RaIptuBase.AutoSize = True
        Me.RaIptuBase.Checked = True
        Me.RaIptuBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaIptuBase.Location = New System.Drawing.Point(236, 16)
        Me.RaIptuBase.Name = "RaIptuBase"
        Me.RaIptuBase.Size = New System.Drawing.Size(71, 22)
        Me.RaIptuBase.TabIndex = 3
        Me.RaIptuBase.TabStop = True
        Me.RaIptuBase.Text = "I P T U"
        Me.RaIptuBase.UseVisualStyleBackColor = True
        '
        'GrIptu
        '
        Me.GrIptu.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GrIptu.Controls.Add(Me.ChNaoVinculado)
        Me.GrIptu.Controls.Add(Me.GroupBox3)
        Me.GrIptu.Controls.Add(Me.RaConstrucao)
        Me.GrIptu.Controls.Add(Me.RaTerreno)
        Me.GrIptu.Controls.Add(Me.RaTodos)
        Me.GrIptu.Font = New System.Drawing.Font("Verdana", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrIptu.Location = New System.Drawing.Point(7, 59)
        Me.GrIptu.Name = "GrIptu"
        Me.GrIptu.Size = New System.Drawing.Size(694, 52)
        Me.GrIptu.TabIndex = 4
        Me.GrIptu.TabStop = False
        Me.GrIptu.Text = "Parametros"
        '
        'ChNaoVinculado
        '
        Me.ChNaoVinculado.AutoSize = True
        Me.ChNaoVinculado.Checked = True
        Me.ChNaoVinculado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChNaoVinculado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ChNaoVinculado.Location = New System.Drawing.Point(133, 34)
        Me.ChNaoVinculado.Name = "ChNaoVinculado"
        Me.ChNaoVinculado.Size = New System.Drawing.Size(148, 17)
        Me.ChNaoVinculado.TabIndex = 79
        Me.ChNaoVinculado.Text = "Somente NÃO vinculados"
        Me.ChNaoVinculado.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CmbLogradouro)
        Me.GroupBox3.Controls.Add(Me.TxtCod_Logradouro)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Location = New System.Drawing.Point(318, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(377, 52)
        Me.GroupBox3.TabIndex = 78
        Me.GroupBox3.TabStop = False
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.DropDownHeight = 90
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.IntegralHeight = False
        Me.CmbLogradouro.Location = New System.Drawing.Point(129, 17)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(239, 24)
        Me.CmbLogradouro.TabIndex = 5
        '
        'TxtCod_Logradouro
        '
        Me.TxtCod_Logradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCod_Logradouro.Location = New System.Drawing.Point(70, 17)
        Me.TxtCod_Logradouro.MaxLength = 10
        Me.TxtCod_Logradouro.Name = "TxtCod_Logradouro"
        Me.TxtCod_Logradouro.Size = New System.Drawing.Size(53, 24)
        Me.TxtCod_Logradouro.TabIndex = 4
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(3, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(64, 13)
        Me.Label23.TabIndex = 77
        Me.Label23.Text = "Logradouro:"
        '
        'RaConstrucao
        '
        Me.RaConstrucao.AutoSize = True
        Me.RaConstrucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaConstrucao.Location = New System.Drawing.Point(133, 13)
        Me.RaConstrucao.Name = "RaConstrucao"
        Me.RaConstrucao.Size = New System.Drawing.Size(129, 17)
        Me.RaConstrucao.TabIndex = 3
        Me.RaConstrucao.Text = "Somente Construções"
        Me.RaConstrucao.UseVisualStyleBackColor = True
        '
        'RaTerreno
        '
        Me.RaTerreno.AutoSize = True
        Me.RaTerreno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaTerreno.Location = New System.Drawing.Point(7, 32)
        Me.RaTerreno.Name = "RaTerreno"
        Me.RaTerreno.Size = New System.Drawing.Size(112, 17)
        Me.RaTerreno.TabIndex = 2
        Me.RaTerreno.Text = "Somente Terrenos"
        Me.RaTerreno.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Checked = True
        Me.RaTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaTodos.Location = New System.Drawing.Point(7, 13)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 1
        Me.RaTodos.TabStop = True
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaCompFiscal)
        Me.GroupBox2.Controls.Add(Me.RaCompAgua)
        Me.GroupBox2.Controls.Add(Me.RaCompIptu)
        Me.GroupBox2.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(357, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(344, 49)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "COMPARAÇÃO"
        '
        'RaCompFiscal
        '
        Me.RaCompFiscal.AutoSize = True
        Me.RaCompFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaCompFiscal.Location = New System.Drawing.Point(115, 16)
        Me.RaCompFiscal.Name = "RaCompFiscal"
        Me.RaCompFiscal.Size = New System.Drawing.Size(96, 22)
        Me.RaCompFiscal.TabIndex = 2
        Me.RaCompFiscal.TabStop = True
        Me.RaCompFiscal.Text = "F I S C A L"
        Me.RaCompFiscal.UseVisualStyleBackColor = True
        '
        'RaCompAgua
        '
        Me.RaCompAgua.AutoSize = True
        Me.RaCompAgua.Checked = True
        Me.RaCompAgua.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaCompAgua.Location = New System.Drawing.Point(11, 16)
        Me.RaCompAgua.Name = "RaCompAgua"
        Me.RaCompAgua.Size = New System.Drawing.Size(79, 22)
        Me.RaCompAgua.TabIndex = 1
        Me.RaCompAgua.TabStop = True
        Me.RaCompAgua.Text = "A G U A"
        Me.RaCompAgua.UseVisualStyleBackColor = True
        '
        'RaCompIptu
        '
        Me.RaCompIptu.AutoSize = True
        Me.RaCompIptu.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaCompIptu.Location = New System.Drawing.Point(236, 16)
        Me.RaCompIptu.Name = "RaCompIptu"
        Me.RaCompIptu.Size = New System.Drawing.Size(71, 22)
        Me.RaCompIptu.TabIndex = 3
        Me.RaCompIptu.Text = "I P T U"
        Me.RaCompIptu.UseVisualStyleBackColor = True
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.endereco, Me.numero, Me.base, Me.contribuinte_base, Me.cadastro_base, Me.vinculo, Me.contribuinte_vinculo, Me.cadastro_vinculado, Me.vincular, Me.vinculado})
        Me.GridItens.Location = New System.Drawing.Point(7, 117)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(845, 281)
        Me.GridItens.TabIndex = 140
        '
        'endereco
        '
        Me.endereco.HeaderText = "Endereco"
        Me.endereco.Name = "endereco"
        Me.endereco.ReadOnly = True
        Me.endereco.Width = 150
        '
        'numero
        '
        Me.numero.HeaderText = "N.º"
        Me.numero.Name = "numero"
        Me.numero.ReadOnly = True
        '
        'base
        '
        Me.base.HeaderText = "Base"
        Me.base.Name = "base"
        Me.base.ReadOnly = True
        Me.base.Width = 60
        '
        'contribuinte_base
        '
        Me.contribuinte_base.HeaderText = "Contr. Base"
        Me.contribuinte_base.Name = "contribuinte_base"
        Me.contribuinte_base.ReadOnly = True
        '
        'cadastro_base
        '
        Me.cadastro_base.HeaderText = "Cadastro"
        Me.cadastro_base.Name = "cadastro_base"
        Me.cadastro_base.ReadOnly = True
        Me.cadastro_base.Width = 90
        '
        'vinculo
        '
        Me.vinculo.HeaderText = "Vínculo"
        Me.vinculo.Name = "vinculo"
        Me.vinculo.ReadOnly = True
        Me.vinculo.Width = 60
        '
        'contribuinte_vinculo
        '
        Me.contribuinte_vinculo.HeaderText = "Contr. Vinculo"
        Me.contribuinte_vinculo.Name = "contribuinte_vinculo"
        Me.contribuinte_vinculo.ReadOnly = True
        '
        'cadastro_vinculado
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.cadastro_vinculado.DefaultCellStyle = DataGridViewCellStyle1
        Me.cadastro_vinculado.HeaderText = "Cadastro"
        Me.cadastro_vinculado.Name = "cadastro_vinculado"
        Me.cadastro_vinculado.ReadOnly = True
        Me.cadastro_vinculado.Width = 90
        '
        'vincular
        '
        Me.vincular.HeaderText = ""
        Me.vincular.Name = "vincular"
        Me.vincular.ReadOnly = True
        Me.vincular.Text = "Confirma"
        Me.vincular.UseColumnTextForButtonValue = True
        Me.vincular.Width = 60
        '
        'vinculado
        '
        Me.vinculado.HeaderText = ""
        Me.vinculado.Name = "vinculado"
        Me.vinculado.ReadOnly = True
        Me.vinculado.Width = 15
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.iconeduasengrenagens
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(723, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(130, 30)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Gerar Equiparação"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Image = My.Resources.Resources.pesquisa
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(723, 47)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(130, 30)
        Me.Button3.TabIndex = 141
        Me.Button3.Text = "Alimentar Grid"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(386, 213)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Image = My.Resources.Resources.ico_imprimir3
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(723, 81)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 30)
        Me.Button2.TabIndex = 139
        Me.Button2.Text = "Imprimir Geração"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Image = My.Resources.Resources.check
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(722, 402)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(130, 30)
        Me.Button4.TabIndex = 142
        Me.Button4.Text = "Atualizar Todos"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'FrmEquiparacaoEndereco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(857, 436)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GrIptu)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmEquiparacaoEndereco"
        Me.Text = "Equiparação de Endereço"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrIptu.ResumeLayout(False)
        Me.GrIptu.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaAguaBase As System.Windows.Forms.RadioButton
    Friend WithEvents RaIptuBase As System.Windows.Forms.RadioButton
    Friend WithEvents RaFiscalBase As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaCompFiscal As System.Windows.Forms.RadioButton
    Friend WithEvents RaCompAgua As System.Windows.Forms.RadioButton
    Friend WithEvents RaCompIptu As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GrIptu As System.Windows.Forms.GroupBox
    Friend WithEvents RaConstrucao As System.Windows.Forms.RadioButton
    Friend WithEvents RaTerreno As System.Windows.Forms.RadioButton
    Friend WithEvents RaTodos As System.Windows.Forms.RadioButton
    Friend WithEvents TxtCod_Logradouro As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CmbLogradouro As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents endereco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents numero As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents base As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents contribuinte_base As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cadastro_base As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vinculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents contribuinte_vinculo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cadastro_vinculado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vincular As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents vinculado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChNaoVinculado As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
