<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelCadFinanceiro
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.RaCredito = New System.Windows.Forms.RadioButton()
        Me.RaPagamento = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.txtExercicio = New System.Windows.Forms.TextBox()
        Me.lblExercicio = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaDetExercicio = New System.Windows.Forms.RadioButton()
        Me.RaResu = New System.Windows.Forms.RadioButton()
        Me.RaDet = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.CmbTributo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaTodos)
        Me.GroupBox2.Controls.Add(Me.RaCredito)
        Me.GroupBox2.Controls.Add(Me.RaPagamento)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 278)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(346, 42)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtrar por"
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Location = New System.Drawing.Point(277, 19)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 2
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'RaCredito
        '
        Me.RaCredito.AutoSize = True
        Me.RaCredito.Location = New System.Drawing.Point(149, 19)
        Me.RaCredito.Name = "RaCredito"
        Me.RaCredito.Size = New System.Drawing.Size(76, 17)
        Me.RaCredito.TabIndex = 1
        Me.RaCredito.Text = "À Receber"
        Me.RaCredito.UseVisualStyleBackColor = True
        '
        'RaPagamento
        '
        Me.RaPagamento.AutoSize = True
        Me.RaPagamento.Checked = True
        Me.RaPagamento.Location = New System.Drawing.Point(26, 19)
        Me.RaPagamento.Name = "RaPagamento"
        Me.RaPagamento.Size = New System.Drawing.Size(55, 17)
        Me.RaPagamento.TabIndex = 0
        Me.RaPagamento.TabStop = True
        Me.RaPagamento.Text = "Pagos"
        Me.RaPagamento.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dtDataFinal)
        Me.GroupBox1.Controls.Add(Me.dtDataInicial)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.txtExercicio)
        Me.GroupBox1.Controls.Add(Me.lblExercicio)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(346, 116)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'dtDataFinal
        '
        Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataFinal.Location = New System.Drawing.Point(276, 84)
        Me.dtDataFinal.Name = "dtDataFinal"
        Me.dtDataFinal.Size = New System.Drawing.Size(14, 24)
        Me.dtDataFinal.TabIndex = 152
        Me.dtDataFinal.TabStop = False
        '
        'dtDataInicial
        '
        Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtDataInicial.Location = New System.Drawing.Point(139, 84)
        Me.dtDataInicial.Name = "dtDataInicial"
        Me.dtDataInicial.Size = New System.Drawing.Size(14, 24)
        Me.dtDataInicial.TabIndex = 151
        Me.dtDataInicial.TabStop = False
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(182, 84)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataFin.TabIndex = 2
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(46, 84)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(93, 24)
        Me.TxtDataIni.TabIndex = 1
        '
        'txtExercicio
        '
        Me.txtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExercicio.Location = New System.Drawing.Point(154, 34)
        Me.txtExercicio.MaxLength = 4
        Me.txtExercicio.Name = "txtExercicio"
        Me.txtExercicio.Size = New System.Drawing.Size(39, 23)
        Me.txtExercicio.TabIndex = 0
        '
        'lblExercicio
        '
        Me.lblExercicio.AutoSize = True
        Me.lblExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExercicio.Location = New System.Drawing.Point(44, 14)
        Me.lblExercicio.Name = "lblExercicio"
        Me.lblExercicio.Size = New System.Drawing.Size(276, 17)
        Me.lblExercicio.TabIndex = 146
        Me.lblExercicio.Text = "Classificar Tributos com base no exercício:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(179, 65)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 16)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "Data Final"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(43, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 16)
        Me.Label2.TabIndex = 142
        Me.Label2.Text = "Data Inicial"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(115, 381)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 31)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaDetExercicio)
        Me.GroupBox3.Controls.Add(Me.RaResu)
        Me.GroupBox3.Controls.Add(Me.RaDet)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 329)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(346, 42)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Tipo"
        '
        'RaDetExercicio
        '
        Me.RaDetExercicio.AutoSize = True
        Me.RaDetExercicio.Location = New System.Drawing.Point(149, 19)
        Me.RaDetExercicio.Name = "RaDetExercicio"
        Me.RaDetExercicio.Size = New System.Drawing.Size(93, 17)
        Me.RaDetExercicio.TabIndex = 2
        Me.RaDetExercicio.Text = "Det. Exercício"
        Me.RaDetExercicio.UseVisualStyleBackColor = True
        '
        'RaResu
        '
        Me.RaResu.AutoSize = True
        Me.RaResu.Location = New System.Drawing.Point(267, 19)
        Me.RaResu.Name = "RaResu"
        Me.RaResu.Size = New System.Drawing.Size(72, 17)
        Me.RaResu.TabIndex = 1
        Me.RaResu.Text = "Resumido"
        Me.RaResu.UseVisualStyleBackColor = True
        '
        'RaDet
        '
        Me.RaDet.AutoSize = True
        Me.RaDet.Checked = True
        Me.RaDet.Location = New System.Drawing.Point(26, 19)
        Me.RaDet.Name = "RaDet"
        Me.RaDet.Size = New System.Drawing.Size(74, 17)
        Me.RaDet.TabIndex = 0
        Me.RaDet.TabStop = True
        Me.RaDet.Text = "Detalhado"
        Me.RaDet.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 16)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(4, 148)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(346, 24)
        Me.CmbSistema.TabIndex = 1
        '
        'CmbTributo
        '
        Me.CmbTributo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributo.FormattingEnabled = True
        Me.CmbTributo.Location = New System.Drawing.Point(4, 193)
        Me.CmbTributo.Name = "CmbTributo"
        Me.CmbTributo.Size = New System.Drawing.Size(346, 24)
        Me.CmbTributo.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 175)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 16)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Tributo"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(86, 245)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(264, 24)
        Me.CmbContribuinte.TabIndex = 160
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(5, 245)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(75, 24)
        Me.TxtContribuinte.TabIndex = 159
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 225)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 161
        Me.Label9.Text = "Contribuinte"
        '
        'FrmRelCadFinanceiro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(357, 420)
        Me.Controls.Add(Me.CmbContribuinte)
        Me.Controls.Add(Me.TxtContribuinte)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CmbTributo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmbSistema)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmRelCadFinanceiro"
        Me.Text = "RELATÓRIO - Financeiro por Tributo"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaCredito As System.Windows.Forms.RadioButton
    Friend WithEvents RaPagamento As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents lblExercicio As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaResu As System.Windows.Forms.RadioButton
    Friend WithEvents RaDet As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents CmbTributo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RaTodos As System.Windows.Forms.RadioButton
    Friend WithEvents RaDetExercicio As System.Windows.Forms.RadioButton
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
End Class
