<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAguaArquivoTexto_Importacao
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
    Friend WithEvents btnLocalizar As System.Windows.Forms.Button
    Friend WithEvents txtLocalArquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAguaArquivoTexto_Importacao))
        Me.txtLocalArquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnLocalizar = New System.Windows.Forms.Button()
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.btnImportar = New System.Windows.Forms.Button()
        Me.openDlg = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChPagos = New System.Windows.Forms.CheckBox()
        Me.rbNao = New System.Windows.Forms.RadioButton()
        Me.rbSim = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtLocalArquivo
        '
        Me.txtLocalArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalArquivo.Location = New System.Drawing.Point(9, 72)
        Me.txtLocalArquivo.Name = "txtLocalArquivo"
        Me.txtLocalArquivo.Size = New System.Drawing.Size(490, 24)
        Me.txtLocalArquivo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Local do Arquivo"
        '
        'btnLocalizar
        '
        Me.btnLocalizar.Image = My.Resources.Resources.open_file
        Me.btnLocalizar.Location = New System.Drawing.Point(508, 64)
        Me.btnLocalizar.Name = "btnLocalizar"
        Me.btnLocalizar.Size = New System.Drawing.Size(38, 40)
        Me.btnLocalizar.TabIndex = 4
        Me.btnLocalizar.UseVisualStyleBackColor = True
        '
        'btnLimpar
        '
        Me.btnLimpar.Image = My.Resources.Resources.limpar
        Me.btnLimpar.Location = New System.Drawing.Point(552, 64)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(36, 40)
        Me.btnLimpar.TabIndex = 5
        Me.btnLimpar.Text = " "
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'btnImportar
        '
        Me.btnImportar.Image = My.Resources.Resources.txt_32x32
        Me.btnImportar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportar.Location = New System.Drawing.Point(244, 120)
        Me.btnImportar.Name = "btnImportar"
        Me.btnImportar.Size = New System.Drawing.Size(123, 40)
        Me.btnImportar.TabIndex = 1
        Me.btnImportar.Text = "Importar Arquivo"
        Me.btnImportar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImportar.UseVisualStyleBackColor = True
        '
        'openDlg
        '
        Me.openDlg.FileName = "OpenFileDialog1"
        Me.openDlg.Filter = "Text files (*.ret; *.txt)|*.ret;*.txt"
        Me.openDlg.InitialDirectory = "C:\Inova\ReaderManager\Interface"
        Me.openDlg.Title = "Localizar arquivo para importação"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbTipo)
        Me.GroupBox1.Controls.Add(Me.btnLimpar)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtLocalArquivo)
        Me.GroupBox1.Controls.Add(Me.btnLocalizar)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(595, 112)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(103, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tipo do arquivo"
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Inovação", "JTDR Informática"})
        Me.cmbTipo.Location = New System.Drawing.Point(9, 29)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(579, 21)
        Me.cmbTipo.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChPagos)
        Me.GroupBox2.Controls.Add(Me.rbNao)
        Me.GroupBox2.Controls.Add(Me.rbSim)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 114)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(181, 58)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sobrepor as leituras já existentes?"
        '
        'ChPagos
        '
        Me.ChPagos.AutoSize = True
        Me.ChPagos.Enabled = False
        Me.ChPagos.Location = New System.Drawing.Point(21, 38)
        Me.ChPagos.Name = "ChPagos"
        Me.ChPagos.Size = New System.Drawing.Size(144, 17)
        Me.ChPagos.TabIndex = 3
        Me.ChPagos.Text = "débitos pagos/em aberto"
        Me.ChPagos.UseVisualStyleBackColor = True
        '
        'rbNao
        '
        Me.rbNao.AutoSize = True
        Me.rbNao.Checked = True
        Me.rbNao.Location = New System.Drawing.Point(90, 16)
        Me.rbNao.Name = "rbNao"
        Me.rbNao.Size = New System.Drawing.Size(48, 17)
        Me.rbNao.TabIndex = 1
        Me.rbNao.TabStop = True
        Me.rbNao.Text = "Não "
        Me.rbNao.UseVisualStyleBackColor = True
        '
        'rbSim
        '
        Me.rbSim.AutoSize = True
        Me.rbSim.Location = New System.Drawing.Point(38, 16)
        Me.rbSim.Name = "rbSim"
        Me.rbSim.Size = New System.Drawing.Size(45, 17)
        Me.rbSim.TabIndex = 0
        Me.rbSim.Text = "Sim "
        Me.rbSim.UseVisualStyleBackColor = True
        '
        'FrmAguaArquivoTexto_Importacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 174)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnImportar)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmAguaArquivoTexto_Importacao"
        Me.Text = "Água - Importação de Arquivo"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnLimpar As System.Windows.Forms.Button
    Friend WithEvents btnImportar As System.Windows.Forms.Button
    Friend WithEvents openDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSim As System.Windows.Forms.RadioButton
    Friend WithEvents rbNao As System.Windows.Forms.RadioButton
    Friend WithEvents ChPagos As System.Windows.Forms.CheckBox
End Class
