<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaRelLancamentos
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
        Me.TxtMesFin = New System.Windows.Forms.TextBox()
        Me.TxtMesIni = New System.Windows.Forms.TextBox()
        Me.TxtAnoFin = New System.Windows.Forms.TextBox()
        Me.TxtAnoIni = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbBairro = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChPagos = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RaDetalhado = New System.Windows.Forms.RadioButton()
        Me.RaResumido = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtMesFin)
        Me.GroupBox1.Controls.Add(Me.TxtMesIni)
        Me.GroupBox1.Controls.Add(Me.TxtAnoFin)
        Me.GroupBox1.Controls.Add(Me.TxtAnoIni)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(449, 77)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Período "
        '
        'TxtMesFin
        '
        Me.TxtMesFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMesFin.Location = New System.Drawing.Point(292, 38)
        Me.TxtMesFin.MaxLength = 2
        Me.TxtMesFin.Name = "TxtMesFin"
        Me.TxtMesFin.Size = New System.Drawing.Size(27, 24)
        Me.TxtMesFin.TabIndex = 4
        Me.TxtMesFin.Text = "01"
        '
        'TxtMesIni
        '
        Me.TxtMesIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMesIni.Location = New System.Drawing.Point(148, 38)
        Me.TxtMesIni.MaxLength = 2
        Me.TxtMesIni.Name = "TxtMesIni"
        Me.TxtMesIni.Size = New System.Drawing.Size(27, 24)
        Me.TxtMesIni.TabIndex = 2
        Me.TxtMesIni.Text = "01"
        '
        'TxtAnoFin
        '
        Me.TxtAnoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFin.Location = New System.Drawing.Point(242, 38)
        Me.TxtAnoFin.MaxLength = 4
        Me.TxtAnoFin.Name = "TxtAnoFin"
        Me.TxtAnoFin.Size = New System.Drawing.Size(45, 24)
        Me.TxtAnoFin.TabIndex = 3
        Me.TxtAnoFin.Text = "2022"
        '
        'TxtAnoIni
        '
        Me.TxtAnoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoIni.Location = New System.Drawing.Point(98, 38)
        Me.TxtAnoIni.MaxLength = 4
        Me.TxtAnoIni.Name = "TxtAnoIni"
        Me.TxtAnoIni.Size = New System.Drawing.Size(44, 24)
        Me.TxtAnoIni.TabIndex = 1
        Me.TxtAnoIni.Text = "2022"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(239, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 16)
        Me.Label1.TabIndex = 144
        Me.Label1.Text = "Ano\Mês Final"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(95, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 16)
        Me.Label2.TabIndex = 142
        Me.Label2.Text = "Ano\Mês Inicial"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(119, 36)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(319, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(9, 36)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 161
        Me.Label9.Text = "Contribuinte"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_imprimir1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(134, 261)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(188, 38)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Imprimir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CmbBairro)
        Me.GroupBox2.Controls.Add(Me.CmbContribuinte)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TxtContribuinte)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 78)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(449, 122)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filtro"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 162
        Me.Label3.Text = "Bairro"
        '
        'CmbBairro
        '
        Me.CmbBairro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbBairro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbBairro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBairro.FormattingEnabled = True
        Me.CmbBairro.Location = New System.Drawing.Point(9, 82)
        Me.CmbBairro.Name = "CmbBairro"
        Me.CmbBairro.Size = New System.Drawing.Size(429, 24)
        Me.CmbBairro.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChPagos)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 206)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(222, 36)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'ChPagos
        '
        Me.ChPagos.AutoSize = True
        Me.ChPagos.Checked = True
        Me.ChPagos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChPagos.Location = New System.Drawing.Point(9, 13)
        Me.ChPagos.Name = "ChPagos"
        Me.ChPagos.Size = New System.Drawing.Size(123, 17)
        Me.ChPagos.TabIndex = 0
        Me.ChPagos.Text = "Lançamentos Pagos"
        Me.ChPagos.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RaDetalhado)
        Me.GroupBox4.Controls.Add(Me.RaResumido)
        Me.GroupBox4.Location = New System.Drawing.Point(230, 206)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(222, 36)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'RaDetalhado
        '
        Me.RaDetalhado.AutoSize = True
        Me.RaDetalhado.Checked = True
        Me.RaDetalhado.Location = New System.Drawing.Point(121, 13)
        Me.RaDetalhado.Name = "RaDetalhado"
        Me.RaDetalhado.Size = New System.Drawing.Size(74, 17)
        Me.RaDetalhado.TabIndex = 1
        Me.RaDetalhado.TabStop = True
        Me.RaDetalhado.Text = "Detalhado"
        Me.RaDetalhado.UseVisualStyleBackColor = True
        '
        'RaResumido
        '
        Me.RaResumido.AutoSize = True
        Me.RaResumido.Location = New System.Drawing.Point(32, 13)
        Me.RaResumido.Name = "RaResumido"
        Me.RaResumido.Size = New System.Drawing.Size(72, 17)
        Me.RaResumido.TabIndex = 0
        Me.RaResumido.Text = "Resumido"
        Me.RaResumido.UseVisualStyleBackColor = True
        '
        'FrmAguaRelLancamentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 306)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmAguaRelLancamentos"
        Me.Text = "AGUA - Relação de Lançamentos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtAnoFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtAnoIni As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMesFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtMesIni As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChPagos As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RaDetalhado As System.Windows.Forms.RadioButton
    Friend WithEvents RaResumido As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbBairro As System.Windows.Forms.ComboBox
End Class
