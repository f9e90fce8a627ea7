<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelLeituraConsumo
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
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RaSequencia = New System.Windows.Forms.RadioButton()
        Me.RaNome = New System.Windows.Forms.RadioButton()
        Me.RaCadastro = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.RaConsumoTodos = New System.Windows.Forms.RadioButton()
        Me.TxtConsumo = New System.Windows.Forms.TextBox()
        Me.RaMaior = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RaIgual = New System.Windows.Forms.RadioButton()
        Me.RaMenor = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TxtSequenciaFin = New System.Windows.Forms.TextBox()
        Me.TxtSequenciaIni = New System.Windows.Forms.TextBox()
        Me.TxtRotaFin = New System.Windows.Forms.TextBox()
        Me.TxtRotaIni = New System.Windows.Forms.TextBox()
        Me.TxtRazaoFin = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtRazaoIni = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaAnormaIgual = New System.Windows.Forms.RadioButton()
        Me.RaAnormaMaior = New System.Windows.Forms.RadioButton()
        Me.TxtAnormalidade = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.RaDet = New System.Windows.Forms.RadioButton()
        Me.RaCategoria = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(502, 350)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton1)
        Me.GroupBox6.Controls.Add(Me.RaSequencia)
        Me.GroupBox6.Controls.Add(Me.RaNome)
        Me.GroupBox6.Controls.Add(Me.RaCadastro)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 126)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(478, 51)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Ordenação"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(305, 21)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(89, 17)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.Text = "Anormalidade"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RaSequencia
        '
        Me.RaSequencia.AutoSize = True
        Me.RaSequencia.Location = New System.Drawing.Point(221, 21)
        Me.RaSequencia.Name = "RaSequencia"
        Me.RaSequencia.Size = New System.Drawing.Size(76, 17)
        Me.RaSequencia.TabIndex = 2
        Me.RaSequencia.Text = "Sequência"
        Me.RaSequencia.UseVisualStyleBackColor = True
        '
        'RaNome
        '
        Me.RaNome.AutoSize = True
        Me.RaNome.Location = New System.Drawing.Point(154, 21)
        Me.RaNome.Name = "RaNome"
        Me.RaNome.Size = New System.Drawing.Size(53, 17)
        Me.RaNome.TabIndex = 1
        Me.RaNome.Text = "Nome"
        Me.RaNome.UseVisualStyleBackColor = True
        '
        'RaCadastro
        '
        Me.RaCadastro.AutoSize = True
        Me.RaCadastro.Checked = True
        Me.RaCadastro.Location = New System.Drawing.Point(73, 21)
        Me.RaCadastro.Name = "RaCadastro"
        Me.RaCadastro.Size = New System.Drawing.Size(67, 17)
        Me.RaCadastro.TabIndex = 0
        Me.RaCadastro.TabStop = True
        Me.RaCadastro.Text = "Cadastro"
        Me.RaCadastro.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(166, 302)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(152, 42)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.RaConsumoTodos)
        Me.GroupBox5.Controls.Add(Me.TxtConsumo)
        Me.GroupBox5.Controls.Add(Me.RaMaior)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.RaIgual)
        Me.GroupBox5.Controls.Add(Me.RaMenor)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 73)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(478, 51)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Consumo"
        '
        'RaConsumoTodos
        '
        Me.RaConsumoTodos.AutoSize = True
        Me.RaConsumoTodos.Checked = True
        Me.RaConsumoTodos.Location = New System.Drawing.Point(60, 23)
        Me.RaConsumoTodos.Name = "RaConsumoTodos"
        Me.RaConsumoTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaConsumoTodos.TabIndex = 35
        Me.RaConsumoTodos.TabStop = True
        Me.RaConsumoTodos.Text = "Todos"
        Me.RaConsumoTodos.UseVisualStyleBackColor = True
        '
        'TxtConsumo
        '
        Me.TxtConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsumo.Location = New System.Drawing.Point(332, 18)
        Me.TxtConsumo.MaxLength = 0
        Me.TxtConsumo.Name = "TxtConsumo"
        Me.TxtConsumo.Size = New System.Drawing.Size(76, 24)
        Me.TxtConsumo.TabIndex = 3
        '
        'RaMaior
        '
        Me.RaMaior.AutoSize = True
        Me.RaMaior.Location = New System.Drawing.Point(128, 23)
        Me.RaMaior.Name = "RaMaior"
        Me.RaMaior.Size = New System.Drawing.Size(51, 17)
        Me.RaMaior.TabIndex = 0
        Me.RaMaior.Text = "Maior"
        Me.RaMaior.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(302, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 34
        Me.Label5.Text = "à"
        '
        'RaIgual
        '
        Me.RaIgual.AutoSize = True
        Me.RaIgual.Location = New System.Drawing.Point(250, 23)
        Me.RaIgual.Name = "RaIgual"
        Me.RaIgual.Size = New System.Drawing.Size(48, 17)
        Me.RaIgual.TabIndex = 2
        Me.RaIgual.Text = "Igual"
        Me.RaIgual.UseVisualStyleBackColor = True
        '
        'RaMenor
        '
        Me.RaMenor.AutoSize = True
        Me.RaMenor.Location = New System.Drawing.Point(189, 23)
        Me.RaMenor.Name = "RaMenor"
        Me.RaMenor.Size = New System.Drawing.Size(55, 17)
        Me.RaMenor.TabIndex = 1
        Me.RaMenor.Text = "Menor"
        Me.RaMenor.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.TxtExercicio)
        Me.GroupBox4.Controls.Add(Me.TxtMes)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 19)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(225, 51)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Período"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Exercício:"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(89, 16)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(45, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(182, 16)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(30, 24)
        Me.TxtMes.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(142, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 16)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Mês:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtSequenciaFin)
        Me.GroupBox2.Controls.Add(Me.TxtSequenciaIni)
        Me.GroupBox2.Controls.Add(Me.TxtRotaFin)
        Me.GroupBox2.Controls.Add(Me.TxtRotaIni)
        Me.GroupBox2.Controls.Add(Me.TxtRazaoFin)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TxtRazaoIni)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 179)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(478, 70)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Razão \ Rota"
        '
        'TxtSequenciaFin
        '
        Me.TxtSequenciaFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequenciaFin.Location = New System.Drawing.Point(372, 40)
        Me.TxtSequenciaFin.MaxLength = 10
        Me.TxtSequenciaFin.Name = "TxtSequenciaFin"
        Me.TxtSequenciaFin.Size = New System.Drawing.Size(55, 24)
        Me.TxtSequenciaFin.TabIndex = 5
        '
        'TxtSequenciaIni
        '
        Me.TxtSequenciaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequenciaIni.Location = New System.Drawing.Point(152, 40)
        Me.TxtSequenciaIni.MaxLength = 10
        Me.TxtSequenciaIni.Name = "TxtSequenciaIni"
        Me.TxtSequenciaIni.Size = New System.Drawing.Size(55, 24)
        Me.TxtSequenciaIni.TabIndex = 2
        '
        'TxtRotaFin
        '
        Me.TxtRotaFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRotaFin.Location = New System.Drawing.Point(310, 40)
        Me.TxtRotaFin.MaxLength = 10
        Me.TxtRotaFin.Name = "TxtRotaFin"
        Me.TxtRotaFin.Size = New System.Drawing.Size(55, 24)
        Me.TxtRotaFin.TabIndex = 4
        '
        'TxtRotaIni
        '
        Me.TxtRotaIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRotaIni.Location = New System.Drawing.Point(91, 40)
        Me.TxtRotaIni.MaxLength = 10
        Me.TxtRotaIni.Name = "TxtRotaIni"
        Me.TxtRotaIni.Size = New System.Drawing.Size(55, 24)
        Me.TxtRotaIni.TabIndex = 1
        '
        'TxtRazaoFin
        '
        Me.TxtRazaoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazaoFin.Location = New System.Drawing.Point(250, 40)
        Me.TxtRazaoFin.MaxLength = 10
        Me.TxtRazaoFin.Name = "TxtRazaoFin"
        Me.TxtRazaoFin.Size = New System.Drawing.Size(54, 24)
        Me.TxtRazaoFin.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(242, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(194, 16)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "Razão \ Rota \ Sequência Final"
        '
        'TxtRazaoIni
        '
        Me.TxtRazaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazaoIni.Location = New System.Drawing.Point(31, 40)
        Me.TxtRazaoIni.MaxLength = 10
        Me.TxtRazaoIni.Name = "TxtRazaoIni"
        Me.TxtRazaoIni.Size = New System.Drawing.Size(54, 24)
        Me.TxtRazaoIni.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(19, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(202, 16)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "Razão \ Rota \ Sequência  Inicial"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaAnormaIgual)
        Me.GroupBox3.Controls.Add(Me.RaAnormaMaior)
        Me.GroupBox3.Controls.Add(Me.TxtAnormalidade)
        Me.GroupBox3.Location = New System.Drawing.Point(247, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(243, 51)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Anormalidade"
        '
        'RaAnormaIgual
        '
        Me.RaAnormaIgual.AutoSize = True
        Me.RaAnormaIgual.Location = New System.Drawing.Point(80, 21)
        Me.RaAnormaIgual.Name = "RaAnormaIgual"
        Me.RaAnormaIgual.Size = New System.Drawing.Size(47, 17)
        Me.RaAnormaIgual.TabIndex = 2
        Me.RaAnormaIgual.Text = "igual"
        Me.RaAnormaIgual.UseVisualStyleBackColor = True
        '
        'RaAnormaMaior
        '
        Me.RaAnormaMaior.AutoSize = True
        Me.RaAnormaMaior.Checked = True
        Me.RaAnormaMaior.Location = New System.Drawing.Point(15, 21)
        Me.RaAnormaMaior.Name = "RaAnormaMaior"
        Me.RaAnormaMaior.Size = New System.Drawing.Size(50, 17)
        Me.RaAnormaMaior.TabIndex = 1
        Me.RaAnormaMaior.TabStop = True
        Me.RaAnormaMaior.Text = "maior"
        Me.RaAnormaMaior.UseVisualStyleBackColor = True
        '
        'TxtAnormalidade
        '
        Me.TxtAnormalidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnormalidade.Location = New System.Drawing.Point(144, 16)
        Me.TxtAnormalidade.MaxLength = 4
        Me.TxtAnormalidade.Name = "TxtAnormalidade"
        Me.TxtAnormalidade.Size = New System.Drawing.Size(70, 24)
        Me.TxtAnormalidade.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RaCategoria)
        Me.GroupBox7.Controls.Add(Me.RaDet)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 253)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(478, 44)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tipo de Relatório"
        '
        'RaDet
        '
        Me.RaDet.AutoSize = True
        Me.RaDet.Checked = True
        Me.RaDet.Location = New System.Drawing.Point(119, 19)
        Me.RaDet.Name = "RaDet"
        Me.RaDet.Size = New System.Drawing.Size(74, 17)
        Me.RaDet.TabIndex = 0
        Me.RaDet.TabStop = True
        Me.RaDet.Text = "Detalhado"
        Me.RaDet.UseVisualStyleBackColor = True
        '
        'RaCategoria
        '
        Me.RaCategoria.AutoSize = True
        Me.RaCategoria.Location = New System.Drawing.Point(216, 19)
        Me.RaCategoria.Name = "RaCategoria"
        Me.RaCategoria.Size = New System.Drawing.Size(146, 17)
        Me.RaCategoria.TabIndex = 1
        Me.RaCategoria.Text = "Categoria\Consumo Total"
        Me.RaCategoria.UseVisualStyleBackColor = True
        '
        'FrmRelLeituraConsumo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 368)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelLeituraConsumo"
        Me.Text = "RELATÓRIO - Relação de Leitura/Consumo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtConsumo As System.Windows.Forms.TextBox
    Friend WithEvents TxtAnormalidade As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RaMenor As System.Windows.Forms.RadioButton
    Friend WithEvents RaIgual As System.Windows.Forms.RadioButton
    Friend WithEvents RaMaior As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtSequenciaFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtSequenciaIni As System.Windows.Forms.TextBox
    Friend WithEvents TxtRotaFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtRotaIni As System.Windows.Forms.TextBox
    Friend WithEvents TxtRazaoFin As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtRazaoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RaSequencia As System.Windows.Forms.RadioButton
    Friend WithEvents RaNome As System.Windows.Forms.RadioButton
    Friend WithEvents RaCadastro As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RaConsumoTodos As System.Windows.Forms.RadioButton
    Friend WithEvents RaAnormaIgual As System.Windows.Forms.RadioButton
    Friend WithEvents RaAnormaMaior As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RaCategoria As System.Windows.Forms.RadioButton
    Friend WithEvents RaDet As System.Windows.Forms.RadioButton
End Class
