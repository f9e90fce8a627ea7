<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelResumoDivida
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
        Me.ChSistema = New System.Windows.Forms.CheckBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChBanco = New System.Windows.Forms.CheckBox()
        Me.ChPagamento = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RaContabil = New System.Windows.Forms.RadioButton()
        Me.lblbase = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ChDivida = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaCredito = New System.Windows.Forms.RadioButton()
        Me.RaPagamento = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChExecucao = New System.Windows.Forms.CheckBox()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChSistema
        '
        Me.ChSistema.AutoSize = True
        Me.ChSistema.Checked = True
        Me.ChSistema.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChSistema.Location = New System.Drawing.Point(59, 40)
        Me.ChSistema.Name = "ChSistema"
        Me.ChSistema.Size = New System.Drawing.Size(63, 17)
        Me.ChSistema.TabIndex = 2
        Me.ChSistema.Text = "Sistema"
        Me.ChSistema.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(138, 164)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 158
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChSistema)
        Me.GroupBox3.Controls.Add(Me.ChBanco)
        Me.GroupBox3.Controls.Add(Me.ChPagamento)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GroupBox3.Location = New System.Drawing.Point(5, 205)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(346, 68)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Agrupar"
        '
        'ChBanco
        '
        Me.ChBanco.AutoSize = True
        Me.ChBanco.Location = New System.Drawing.Point(195, 17)
        Me.ChBanco.Name = "ChBanco"
        Me.ChBanco.Size = New System.Drawing.Size(125, 17)
        Me.ChBanco.TabIndex = 1
        Me.ChBanco.Text = "Banco/Recebimento"
        Me.ChBanco.UseVisualStyleBackColor = True
        '
        'ChPagamento
        '
        Me.ChPagamento.AutoSize = True
        Me.ChPagamento.Location = New System.Drawing.Point(59, 17)
        Me.ChPagamento.Name = "ChPagamento"
        Me.ChPagamento.Size = New System.Drawing.Size(106, 17)
        Me.ChPagamento.TabIndex = 0
        Me.ChPagamento.Text = "Data Pagamento"
        Me.ChPagamento.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadioButton1)
        Me.GroupBox4.Controls.Add(Me.RaContabil)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 16)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(345, 35)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(194, 13)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(121, 17)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Simples Conferência"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RaContabil
        '
        Me.RaContabil.AutoSize = True
        Me.RaContabil.Location = New System.Drawing.Point(58, 13)
        Me.RaContabil.Name = "RaContabil"
        Me.RaContabil.Size = New System.Drawing.Size(94, 17)
        Me.RaContabil.TabIndex = 2
        Me.RaContabil.Text = "Contabilização"
        Me.RaContabil.UseVisualStyleBackColor = True
        '
        'lblbase
        '
        Me.lblbase.AutoSize = True
        Me.lblbase.ForeColor = System.Drawing.Color.Blue
        Me.lblbase.Location = New System.Drawing.Point(2, 4)
        Me.lblbase.Name = "lblbase"
        Me.lblbase.Size = New System.Drawing.Size(39, 13)
        Me.lblbase.TabIndex = 155
        Me.lblbase.Text = "Label3"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(179, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 16)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "Data Final"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtDataFinal)
        Me.GroupBox1.Controls.Add(Me.dtDataInicial)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(346, 70)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'dtDataFinal
        '
        Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinal.Location = New System.Drawing.Point(277, 35)
        Me.dtDataFinal.Name = "dtDataFinal"
        Me.dtDataFinal.Size = New System.Drawing.Size(14, 24)
        Me.dtDataFinal.TabIndex = 152
        Me.dtDataFinal.TabStop = False
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(140, 35)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(14, 24)
        Me.dtDataInicial.TabIndex = 151
        Me.dtDataInicial.TabStop = False
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(183, 35)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataFin.TabIndex = 2
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(47, 35)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataIni.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(43, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 142
        Me.Label2.Text = "Data Inicial"
        '
        'ChDivida
        '
        Me.ChDivida.AutoSize = True
        Me.ChDivida.Location = New System.Drawing.Point(17, 15)
        Me.ChDivida.Name = "ChDivida"
        Me.ChDivida.Size = New System.Drawing.Size(197, 17)
        Me.ChDivida.TabIndex = 145
        Me.ChDivida.Text = "Incluir Multa e Juros de Dívida Ativa"
        Me.ChDivida.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaCredito)
        Me.GroupBox2.Controls.Add(Me.RaPagamento)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(5, 163)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(346, 42)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtrar por"
        '
        'RaCredito
        '
        Me.RaCredito.AutoSize = True
        Me.RaCredito.Location = New System.Drawing.Point(195, 16)
        Me.RaCredito.Name = "RaCredito"
        Me.RaCredito.Size = New System.Drawing.Size(99, 17)
        Me.RaCredito.TabIndex = 1
        Me.RaCredito.Text = "Data do Crédito"
        Me.RaCredito.UseVisualStyleBackColor = True
        '
        'RaPagamento
        '
        Me.RaPagamento.AutoSize = True
        Me.RaPagamento.Checked = True
        Me.RaPagamento.Location = New System.Drawing.Point(59, 16)
        Me.RaPagamento.Name = "RaPagamento"
        Me.RaPagamento.Size = New System.Drawing.Size(120, 17)
        Me.RaPagamento.TabIndex = 1
        Me.RaPagamento.TabStop = True
        Me.RaPagamento.Text = "Data do Pagamento"
        Me.RaPagamento.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(116, 279)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 31)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChExecucao)
        Me.GroupBox5.Controls.Add(Me.ChDivida)
        Me.GroupBox5.Location = New System.Drawing.Point(5, 124)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(345, 36)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        '
        'ChExecucao
        '
        Me.ChExecucao.AutoSize = True
        Me.ChExecucao.Location = New System.Drawing.Point(219, 15)
        Me.ChExecucao.Name = "ChExecucao"
        Me.ChExecucao.Size = New System.Drawing.Size(119, 17)
        Me.ChExecucao.TabIndex = 146
        Me.ChExecucao.Text = "Somente Execução"
        Me.ChExecucao.UseVisualStyleBackColor = True
        '
        'FrmRelResumoDivida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(356, 315)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.lblbase)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelResumoDivida"
        Me.Text = "Relatórios - Pagamento de Dívida Ativa"
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChSistema As System.Windows.Forms.CheckBox

    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChBanco As System.Windows.Forms.CheckBox
    Friend WithEvents ChPagamento As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RaContabil As System.Windows.Forms.RadioButton
    Friend WithEvents lblbase As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaCredito As System.Windows.Forms.RadioButton
    Friend WithEvents RaPagamento As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ChDivida As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
    Friend WithEvents ChExecucao As System.Windows.Forms.CheckBox
End Class
