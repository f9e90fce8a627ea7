<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmViaRapida_RelatorioImportacao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmViaRapida_RelatorioImportacao))
        Me.txtPeriodoInicial = New System.Windows.Forms.DateTimePicker()
        Me.txtPeriodoFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbTipoImportacao = New System.Windows.Forms.ComboBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkData = New System.Windows.Forms.RadioButton()
        Me.chkContribuinte = New System.Windows.Forms.RadioButton()
        Me.chkCadastro = New System.Windows.Forms.RadioButton()
        Me.chkRazaoSocial = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtPeriodoInicial
        '
        Me.txtPeriodoInicial.CalendarTitleForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtPeriodoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodoInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtPeriodoInicial.Location = New System.Drawing.Point(31, 21)
        Me.txtPeriodoInicial.Name = "txtPeriodoInicial"
        Me.txtPeriodoInicial.Size = New System.Drawing.Size(112, 24)
        Me.txtPeriodoInicial.TabIndex = 1
        '
        'txtPeriodoFinal
        '
        Me.txtPeriodoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodoFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtPeriodoFinal.Location = New System.Drawing.Point(164, 21)
        Me.txtPeriodoFinal.Name = "txtPeriodoFinal"
        Me.txtPeriodoFinal.Size = New System.Drawing.Size(112, 24)
        Me.txtPeriodoFinal.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(303, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Tipo de Importação"
        '
        'cmbTipoImportacao
        '
        Me.cmbTipoImportacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoImportacao.FormattingEnabled = True
        Me.cmbTipoImportacao.Items.AddRange(New Object() {"TODOS", "ALTERAÇÃO", "CADASTRO", "ERRO"})
        Me.cmbTipoImportacao.Location = New System.Drawing.Point(303, 27)
        Me.cmbTipoImportacao.Name = "cmbTipoImportacao"
        Me.cmbTipoImportacao.Size = New System.Drawing.Size(165, 21)
        Me.cmbTipoImportacao.TabIndex = 2
        '
        'btnImprimir
        '
        Me.btnImprimir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(170, 122)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(127, 31)
        Me.btnImprimir.TabIndex = 3
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtPeriodoInicial)
        Me.GroupBox1.Controls.Add(Me.txtPeriodoFinal)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(287, 53)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Período de Importação"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "de"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(146, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "à"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkRazaoSocial)
        Me.GroupBox2.Controls.Add(Me.chkCadastro)
        Me.GroupBox2.Controls.Add(Me.chkContribuinte)
        Me.GroupBox2.Controls.Add(Me.chkData)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 63)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(458, 53)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Ordenação"
        '
        'chkData
        '
        Me.chkData.AutoSize = True
        Me.chkData.Checked = True
        Me.chkData.Location = New System.Drawing.Point(10, 22)
        Me.chkData.Name = "chkData"
        Me.chkData.Size = New System.Drawing.Size(126, 20)
        Me.chkData.TabIndex = 0
        Me.chkData.TabStop = True
        Me.chkData.Text = "Data Importação"
        Me.chkData.UseVisualStyleBackColor = True
        '
        'chkContribuinte
        '
        Me.chkContribuinte.AutoSize = True
        Me.chkContribuinte.Location = New System.Drawing.Point(145, 22)
        Me.chkContribuinte.Name = "chkContribuinte"
        Me.chkContribuinte.Size = New System.Drawing.Size(96, 20)
        Me.chkContribuinte.TabIndex = 1
        Me.chkContribuinte.Text = "Contribuinte"
        Me.chkContribuinte.UseVisualStyleBackColor = True
        '
        'chkCadastro
        '
        Me.chkCadastro.AutoSize = True
        Me.chkCadastro.Location = New System.Drawing.Point(255, 22)
        Me.chkCadastro.Name = "chkCadastro"
        Me.chkCadastro.Size = New System.Drawing.Size(81, 20)
        Me.chkCadastro.TabIndex = 2
        Me.chkCadastro.Text = "Cadastro"
        Me.chkCadastro.UseVisualStyleBackColor = True
        '
        'chkRazaoSocial
        '
        Me.chkRazaoSocial.AutoSize = True
        Me.chkRazaoSocial.Location = New System.Drawing.Point(346, 22)
        Me.chkRazaoSocial.Name = "chkRazaoSocial"
        Me.chkRazaoSocial.Size = New System.Drawing.Size(110, 20)
        Me.chkRazaoSocial.TabIndex = 3
        Me.chkRazaoSocial.Text = "Razão Social "
        Me.chkRazaoSocial.UseVisualStyleBackColor = True
        '
        'FrmViaRapida_RelatorioImportacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 164)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbTipoImportacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmViaRapida_RelatorioImportacao"
        Me.Text = "Via Rápida Empresas - Relatório de Importação"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtPeriodoInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtPeriodoFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTipoImportacao As System.Windows.Forms.ComboBox
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRazaoSocial As System.Windows.Forms.RadioButton
    Friend WithEvents chkCadastro As System.Windows.Forms.RadioButton
    Friend WithEvents chkContribuinte As System.Windows.Forms.RadioButton
    Friend WithEvents chkData As System.Windows.Forms.RadioButton
End Class
