<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaRelConsumo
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
        Me.Grupo1 = New System.Windows.Forms.GroupBox()
        Me.cmbMes = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Grupo2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCadastroFin = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCadastroIni = New System.Windows.Forms.TextBox()
        Me.Grupo3 = New System.Windows.Forms.GroupBox()
        Me.RaCadastro = New System.Windows.Forms.RadioButton()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Grupo1.SuspendLayout()
        Me.Grupo2.SuspendLayout()
        Me.Grupo3.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grupo1
        '
        Me.Grupo1.Controls.Add(Me.cmbMes)
        Me.Grupo1.Controls.Add(Me.Label3)
        Me.Grupo1.Controls.Add(Me.Label1)
        Me.Grupo1.Controls.Add(Me.TxtExercicio)
        Me.Grupo1.Location = New System.Drawing.Point(6, 5)
        Me.Grupo1.Name = "Grupo1"
        Me.Grupo1.Size = New System.Drawing.Size(404, 55)
        Me.Grupo1.TabIndex = 0
        Me.Grupo1.TabStop = False
        Me.Grupo1.Text = "R e f e r ê n c i a"
        '
        'cmbMes
        '
        Me.cmbMes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbMes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMes.FormattingEnabled = True
        Me.cmbMes.Items.AddRange(New Object() {"1 - Janeiro", "2 - Fevereiro", "3 - Março", "4 - Abril", "5 - Maio", "6 - Junho", "7 - Julho", "8 - Agosto", "9 - Setembro", "10 - Outubro", "11 - Novembro", "12 - Dezembro"})
        Me.cmbMes.Location = New System.Drawing.Point(191, 19)
        Me.cmbMes.Name = "cmbMes"
        Me.cmbMes.Size = New System.Drawing.Size(181, 24)
        Me.cmbMes.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(30, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 16)
        Me.Label3.TabIndex = 52
        Me.Label3.Text = "Exercício:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(151, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 16)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "Mês:"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(99, 19)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(46, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(142, 168)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(128, 31)
        Me.btnImprimir.TabIndex = 3
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Grupo2
        '
        Me.Grupo2.Controls.Add(Me.Label4)
        Me.Grupo2.Controls.Add(Me.TxtCadastroFin)
        Me.Grupo2.Controls.Add(Me.Label2)
        Me.Grupo2.Controls.Add(Me.TxtCadastroIni)
        Me.Grupo2.Location = New System.Drawing.Point(6, 60)
        Me.Grupo2.Name = "Grupo2"
        Me.Grupo2.Size = New System.Drawing.Size(404, 50)
        Me.Grupo2.TabIndex = 1
        Me.Grupo2.TabStop = False
        Me.Grupo2.Text = "p a r â m e t r o s"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(206, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 16)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Cadastro Final:"
        '
        'TxtCadastroFin
        '
        Me.TxtCadastroFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFin.Location = New System.Drawing.Point(304, 18)
        Me.TxtCadastroFin.MaxLength = 0
        Me.TxtCadastroFin.Name = "TxtCadastroFin"
        Me.TxtCadastroFin.Size = New System.Drawing.Size(91, 24)
        Me.TxtCadastroFin.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 16)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Cadastro Inicial:"
        '
        'TxtCadastroIni
        '
        Me.TxtCadastroIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroIni.Location = New System.Drawing.Point(111, 18)
        Me.TxtCadastroIni.MaxLength = 0
        Me.TxtCadastroIni.Name = "TxtCadastroIni"
        Me.TxtCadastroIni.Size = New System.Drawing.Size(91, 24)
        Me.TxtCadastroIni.TabIndex = 1
        '
        'Grupo3
        '
        Me.Grupo3.Controls.Add(Me.RaNome)
        Me.Grupo3.Controls.Add(Me.RaCadastro)
        Me.Grupo3.Location = New System.Drawing.Point(6, 112)
        Me.Grupo3.Name = "Grupo3"
        Me.Grupo3.Size = New System.Drawing.Size(404, 47)
        Me.Grupo3.TabIndex = 2
        Me.Grupo3.TabStop = False
        Me.Grupo3.Text = "o r d e n a ç ã o"
        '
        'RaCadastro
        '
        Me.RaCadastro.AutoSize = True
        Me.RaCadastro.Checked = True
        Me.RaCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RaCadastro.Location = New System.Drawing.Point(99, 19)
        Me.RaCadastro.Name = "RaCadastro"
        Me.RaCadastro.Size = New System.Drawing.Size(81, 20)
        Me.RaCadastro.TabIndex = 0
        Me.RaCadastro.TabStop = True
        Me.RaCadastro.Text = "Cadastro"
        Me.RaCadastro.UseVisualStyleBackColor = True
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RaNome.Location = New System.Drawing.Point(223, 19)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(63, 20)
        Me.RaNome.TabIndex = 1
        Me.RaNome.Text = "Nome"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(167, 66)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'FrmAguaRelConsumo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 206)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.Grupo3)
        Me.Controls.Add(Me.Grupo2)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.Grupo1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAguaRelConsumo"
        Me.Text = "Relação de Consumo"
        Me.Grupo1.ResumeLayout(False)
        Me.Grupo1.PerformLayout()
        Me.Grupo2.ResumeLayout(False)
        Me.Grupo2.PerformLayout()
        Me.Grupo3.ResumeLayout(False)
        Me.Grupo3.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Grupo1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbMes As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents Grupo2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroIni As System.Windows.Forms.TextBox
    Friend WithEvents Grupo3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroFin As System.Windows.Forms.TextBox
    Friend WithEvents RaNome As System.Windows.Forms.RadioButton
    Friend WithEvents RaCadastro As System.Windows.Forms.RadioButton
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
End Class
