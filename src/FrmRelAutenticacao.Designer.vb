<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelAutenticacao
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
        Me.dtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.txtDataFinal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnImpirmir = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaEstorno = New System.Windows.Forms.RadioButton()
        Me.RaBaixas = New System.Windows.Forms.RadioButton()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtDataFinal
        '
        Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinal.Location = New System.Drawing.Point(261, 41)
        Me.dtDataFinal.Name = "dtDataFinal"
        Me.dtDataFinal.Size = New System.Drawing.Size(17, 23)
        Me.dtDataFinal.TabIndex = 26
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(120, 41)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(17, 23)
        Me.dtDataInicial.TabIndex = 25
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinal.Location = New System.Drawing.Point(162, 40)
        Me.txtDataFinal.MaxLength = 10
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(93, 24)
        Me.txtDataFinal.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(159, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Data Final"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicial.Location = New System.Drawing.Point(24, 40)
        Me.txtDataInicial.MaxLength = 10
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(93, 24)
        Me.txtDataInicial.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Data Inicial"
        '
        'btnImpirmir
        '
        Me.btnImpirmir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImpirmir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImpirmir.Location = New System.Drawing.Point(110, 131)
        Me.btnImpirmir.Name = "btnImpirmir"
        Me.btnImpirmir.Size = New System.Drawing.Size(127, 41)
        Me.btnImpirmir.TabIndex = 1
        Me.btnImpirmir.Text = "Imprimir"
        Me.btnImpirmir.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtDataFinal)
        Me.GroupBox1.Controls.Add(Me.dtDataInicial)
        Me.GroupBox1.Controls.Add(Me.txtDataFinal)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDataInicial)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(19, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 70)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Período"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaEstorno)
        Me.GroupBox2.Controls.Add(Me.RaBaixas)
        Me.GroupBox2.Controls.Add(Me.RaTodos)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(300, 42)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Parâmetro"
        '
        'RaEstorno
        '
        Me.RaEstorno.AutoSize = True
        Me.RaEstorno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RaEstorno.Location = New System.Drawing.Point(214, 15)
        Me.RaEstorno.Name = "RaEstorno"
        Me.RaEstorno.Size = New System.Drawing.Size(72, 20)
        Me.RaEstorno.TabIndex = 2
        Me.RaEstorno.Text = "Estorno"
        Me.RaEstorno.UseVisualStyleBackColor = True
        '
        'RaBaixas
        '
        Me.RaBaixas.AutoSize = True
        Me.RaBaixas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RaBaixas.Location = New System.Drawing.Point(120, 15)
        Me.RaBaixas.Name = "RaBaixas"
        Me.RaBaixas.Size = New System.Drawing.Size(67, 20)
        Me.RaBaixas.TabIndex = 1
        Me.RaBaixas.Text = "Baixas"
        Me.RaBaixas.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Checked = True
        Me.RaTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.RaTodos.Location = New System.Drawing.Point(16, 15)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(66, 20)
        Me.RaTodos.TabIndex = 0
        Me.RaTodos.TabStop = True
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'FrmRelAutenticacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(337, 180)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnImpirmir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelAutenticacao"
        Me.Text = "Relatório de Autenticação"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDataFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDataInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnImpirmir As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaEstorno As System.Windows.Forms.RadioButton
    Friend WithEvents RaBaixas As System.Windows.Forms.RadioButton
    Friend WithEvents RaTodos As System.Windows.Forms.RadioButton
End Class
