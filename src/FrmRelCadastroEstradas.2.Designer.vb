<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelCadastroEstradas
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxtCodigoFin = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCodigoIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.RaCodigo = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtCodigoFin
        '
        Me.TxtCodigoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoFin.Location = New System.Drawing.Point(175, 94)
        Me.TxtCodigoFin.MaxLength = 10
        Me.TxtCodigoFin.Name = "TxtCodigoFin"
        Me.TxtCodigoFin.Size = New System.Drawing.Size(93, 24)
        Me.TxtCodigoFin.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(172, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Código Final"
        '
        'TxtCodigoIni
        '
        Me.TxtCodigoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoIni.Location = New System.Drawing.Point(28, 94)
        Me.TxtCodigoIni.MaxLength = 10
        Me.TxtCodigoIni.Name = "TxtCodigoIni"
        Me.TxtCodigoIni.Size = New System.Drawing.Size(93, 24)
        Me.TxtCodigoIni.TabIndex = 19
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Código Inicial"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaNome)
        Me.GroupBox1.Controls.Add(Me.RaCodigo)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(267, 47)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ordenação"
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Location = New System.Drawing.Point(165, 19)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(53, 17)
        Me.RaNome.TabIndex = 1
        Me.RaNome.Text = "Nome"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'RaCodigo
        '
        Me.RaCodigo.AutoSize = True
        Me.RaCodigo.Checked = True
        Me.RaCodigo.Location = New System.Drawing.Point(47, 19)
        Me.RaCodigo.Name = "RaCodigo"
        Me.RaCodigo.Size = New System.Drawing.Size(58, 17)
        Me.RaCodigo.TabIndex = 0
        Me.RaCodigo.TabStop = True
        Me.RaCodigo.Text = "Código"
        Me.RaCodigo.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(80, 138)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(127, 31)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmRelCadastroEstradas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(289, 181)
        Me.Controls.Add(Me.TxtCodigoFin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtCodigoIni)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelCadastroEstradas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RELATÓRIO - Cadastro Estrada"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
