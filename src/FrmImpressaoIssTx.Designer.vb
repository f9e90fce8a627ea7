<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImpressaoIssTx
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmbModulo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CmbContribuinteFinal = New System.Windows.Forms.ComboBox()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CmbModo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CmbModulo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 186)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'CmbModulo
        '
        Me.CmbModulo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbModulo.FormattingEnabled = True
        Me.CmbModulo.Items.AddRange(New Object() {"3 - Imposto Sobre Serviço", "4 - Taxa de  Licença Funcionamento/Localização e Taxas"})
        Me.CmbModulo.Location = New System.Drawing.Point(84, 35)
        Me.CmbModulo.Name = "CmbModulo"
        Me.CmbModulo.Size = New System.Drawing.Size(462, 24)
        Me.CmbModulo.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(81, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 16)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Módulo"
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
        Me.Panel2.TabIndex = 3
        '
        'CmbContribuinteFinal
        '
        Me.CmbContribuinteFinal.DropDownHeight = 200
        Me.CmbContribuinteFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinteFinal.FormattingEnabled = True
        Me.CmbContribuinteFinal.IntegralHeight = False
        Me.CmbContribuinteFinal.Location = New System.Drawing.Point(113, 78)
        Me.CmbContribuinteFinal.Name = "CmbContribuinteFinal"
        Me.CmbContribuinteFinal.Size = New System.Drawing.Size(422, 24)
        Me.CmbContribuinteFinal.TabIndex = 4
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(3, 78)
        Me.TxtCadastroFinal.MaxLength = 10
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(104, 24)
        Me.TxtCadastroFinal.TabIndex = 3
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
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(113, 28)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(422, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(3, 28)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(104, 24)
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
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(8, 35)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(49, 24)
        Me.TxtExercicio.TabIndex = 1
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
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(432, 236)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 31)
        Me.Button1.TabIndex = 31
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CmbModo
        '
        Me.CmbModo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbModo.FormattingEnabled = True
        Me.CmbModo.Items.AddRange(New Object() {"0 - Recibo / Capa", "1 - Parcela Única / Parcelas"})
        Me.CmbModo.Location = New System.Drawing.Point(12, 206)
        Me.CmbModo.Name = "CmbModo"
        Me.CmbModo.Size = New System.Drawing.Size(540, 24)
        Me.CmbModo.TabIndex = 44
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 187)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 16)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Modo Impressão"
        '
        'FrmImpressaoIssTx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 269)
        Me.Controls.Add(Me.CmbModo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImpressaoIssTx"
        Me.Text = "ISS/TLLF - Impressão de Carne"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbModulo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbContribuinteFinal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCadastroFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CmbModo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
