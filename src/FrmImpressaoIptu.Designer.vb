<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImpressaoIptu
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CmbContribuinteFinal = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbModo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ChIsento = New System.Windows.Forms.CheckBox()
        Me.LblIsencao = New System.Windows.Forms.Label()
        Me.CmbCodigo_Isencao = New System.Windows.Forms.ComboBox()
        Me.ChOrdem = New System.Windows.Forms.CheckBox()
        Me.ChPDF = New System.Windows.Forms.CheckBox()
        Me.ChAlteracao = New System.Windows.Forms.CheckBox()
        Me.ChUnica = New System.Windows.Forms.CheckBox()
        Me.ChOrdemQuadra = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 16)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Cadastro Final"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(8, 35)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(49, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(3, 78)
        Me.TxtCadastroFinal.MaxLength = 0
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(135, 24)
        Me.TxtCadastroFinal.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(1, -4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 186)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.CmbContribuinteFinal)
        Me.Panel2.Controls.Add(Me.TxtCadastroFinal)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.CmbContribuinte)
        Me.Panel2.Controls.Add(Me.TxtCadastro)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Location = New System.Drawing.Point(6, 65)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(540, 114)
        Me.Panel2.TabIndex = 1
        '
        'CmbContribuinteFinal
        '
        Me.CmbContribuinteFinal.DropDownHeight = 200
        Me.CmbContribuinteFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinteFinal.FormattingEnabled = True
        Me.CmbContribuinteFinal.IntegralHeight = False
        Me.CmbContribuinteFinal.Location = New System.Drawing.Point(144, 78)
        Me.CmbContribuinteFinal.Name = "CmbContribuinteFinal"
        Me.CmbContribuinteFinal.Size = New System.Drawing.Size(391, 24)
        Me.CmbContribuinteFinal.TabIndex = 4
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(144, 28)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(391, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(3, 28)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(135, 24)
        Me.TxtCadastro.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(0, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 41
        Me.Label9.Text = "Cadastro Inicial"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Exercício"
        '
        'CmbModo
        '
        Me.CmbModo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbModo.FormattingEnabled = True
        Me.CmbModo.Items.AddRange(New Object() {"0 - Recibo(s)", "1 - Capa(s)", "2 - Parcela Única / Parcelas", "3 - Todos", "4 - Recibo/Capa/Parc. Única"})
        Me.CmbModo.Location = New System.Drawing.Point(7, 201)
        Me.CmbModo.Name = "CmbModo"
        Me.CmbModo.Size = New System.Drawing.Size(540, 24)
        Me.CmbModo.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 182)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Modo Impressão"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(413, 245)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 44)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ChIsento
        '
        Me.ChIsento.AutoSize = True
        Me.ChIsento.Location = New System.Drawing.Point(7, 239)
        Me.ChIsento.Name = "ChIsento"
        Me.ChIsento.Size = New System.Drawing.Size(105, 17)
        Me.ChIsento.TabIndex = 50
        Me.ChIsento.Text = "Somente Isentos"
        Me.ChIsento.UseVisualStyleBackColor = True
        '
        'LblIsencao
        '
        Me.LblIsencao.AutoSize = True
        Me.LblIsencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIsencao.ForeColor = System.Drawing.Color.Red
        Me.LblIsencao.Location = New System.Drawing.Point(143, 238)
        Me.LblIsencao.Name = "LblIsencao"
        Me.LblIsencao.Size = New System.Drawing.Size(56, 16)
        Me.LblIsencao.TabIndex = 178
        Me.LblIsencao.Text = "Isenção"
        Me.LblIsencao.Visible = False
        '
        'CmbCodigo_Isencao
        '
        Me.CmbCodigo_Isencao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Isencao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Isencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Isencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Isencao.FormattingEnabled = True
        Me.CmbCodigo_Isencao.Location = New System.Drawing.Point(199, 235)
        Me.CmbCodigo_Isencao.Name = "CmbCodigo_Isencao"
        Me.CmbCodigo_Isencao.Size = New System.Drawing.Size(183, 24)
        Me.CmbCodigo_Isencao.TabIndex = 177
        Me.CmbCodigo_Isencao.Visible = False
        '
        'ChOrdem
        '
        Me.ChOrdem.AutoSize = True
        Me.ChOrdem.Location = New System.Drawing.Point(7, 266)
        Me.ChOrdem.Name = "ChOrdem"
        Me.ChOrdem.Size = New System.Drawing.Size(114, 17)
        Me.ChOrdem.TabIndex = 179
        Me.ChOrdem.Text = "Ordem Logradouro"
        Me.ChOrdem.UseVisualStyleBackColor = True
        '
        'ChPDF
        '
        Me.ChPDF.AutoSize = True
        Me.ChPDF.Location = New System.Drawing.Point(146, 266)
        Me.ChPDF.Name = "ChPDF"
        Me.ChPDF.Size = New System.Drawing.Size(89, 17)
        Me.ChPDF.TabIndex = 180
        Me.ChPDF.Text = "Exportar PDF"
        Me.ChPDF.UseVisualStyleBackColor = True
        '
        'ChAlteracao
        '
        Me.ChAlteracao.AutoSize = True
        Me.ChAlteracao.Location = New System.Drawing.Point(253, 266)
        Me.ChAlteracao.Name = "ChAlteracao"
        Me.ChAlteracao.Size = New System.Drawing.Size(128, 17)
        Me.ChAlteracao.TabIndex = 181
        Me.ChAlteracao.Text = "Alteração de Registro"
        Me.ChAlteracao.UseVisualStyleBackColor = True
        '
        'ChUnica
        '
        Me.ChUnica.AutoSize = True
        Me.ChUnica.Location = New System.Drawing.Point(146, 292)
        Me.ChUnica.Name = "ChUnica"
        Me.ChUnica.Size = New System.Drawing.Size(93, 17)
        Me.ChUnica.TabIndex = 182
        Me.ChUnica.Text = "Parcela Única"
        Me.ChUnica.UseVisualStyleBackColor = True
        '
        'ChOrdemQuadra
        '
        Me.ChOrdemQuadra.AutoSize = True
        Me.ChOrdemQuadra.Location = New System.Drawing.Point(7, 292)
        Me.ChOrdemQuadra.Name = "ChOrdemQuadra"
        Me.ChOrdemQuadra.Size = New System.Drawing.Size(95, 17)
        Me.ChOrdemQuadra.TabIndex = 183
        Me.ChOrdemQuadra.Text = "Ordem Quadra"
        Me.ChOrdemQuadra.UseVisualStyleBackColor = True
        '
        'FrmImpressaoIptu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(554, 310)
        Me.Controls.Add(Me.ChOrdemQuadra)
        Me.Controls.Add(Me.ChUnica)
        Me.Controls.Add(Me.ChAlteracao)
        Me.Controls.Add(Me.ChPDF)
        Me.Controls.Add(Me.ChOrdem)
        Me.Controls.Add(Me.LblIsencao)
        Me.Controls.Add(Me.CmbCodigo_Isencao)
        Me.Controls.Add(Me.ChIsento)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmbModo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImpressaoIptu"
        Me.Text = "IPTU - Emissão de Carnê"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents TxtCadastroFinal As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmbContribuinteFinal As System.Windows.Forms.ComboBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbModo As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChIsento As System.Windows.Forms.CheckBox
    Friend WithEvents LblIsencao As System.Windows.Forms.Label
    Friend WithEvents CmbCodigo_Isencao As System.Windows.Forms.ComboBox
    Friend WithEvents ChOrdem As System.Windows.Forms.CheckBox
    Friend WithEvents ChPDF As System.Windows.Forms.CheckBox
    Friend WithEvents ChAlteracao As System.Windows.Forms.CheckBox
    Friend WithEvents ChUnica As System.Windows.Forms.CheckBox
    Friend WithEvents ChOrdemQuadra As System.Windows.Forms.CheckBox
End Class
