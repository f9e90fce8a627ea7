<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelAlteracaoValores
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
    Me.txtDataFinal = New System.Windows.Forms.TextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtDataInicial = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.btnImpirmir = New System.Windows.Forms.Button()
    Me.dtDataInicial = New System.Windows.Forms.DateTimePicker()
    Me.dtDataFinal = New System.Windows.Forms.DateTimePicker()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtDataFinal
    '
    Me.txtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDataFinal.Location = New System.Drawing.Point(168, 38)
    Me.txtDataFinal.MaxLength = 10
    Me.txtDataFinal.Name = "txtDataFinal"
    Me.txtDataFinal.Size = New System.Drawing.Size(93, 24)
    Me.txtDataFinal.TabIndex = 14
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(165, 19)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(69, 16)
    Me.Label1.TabIndex = 17
    Me.Label1.Text = "Data Final"
    '
    'txtDataInicial
    '
    Me.txtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtDataInicial.Location = New System.Drawing.Point(30, 38)
    Me.txtDataInicial.MaxLength = 10
    Me.txtDataInicial.Name = "txtDataInicial"
    Me.txtDataInicial.Size = New System.Drawing.Size(93, 24)
    Me.txtDataInicial.TabIndex = 13
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(27, 19)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(74, 16)
    Me.Label2.TabIndex = 16
    Me.Label2.Text = "Data Inicial"
    '
    'btnImpirmir
    '
    Me.btnImpirmir.Image = My.Resources.Resources.ico_imprimir
    Me.btnImpirmir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnImpirmir.Location = New System.Drawing.Point(103, 144)
    Me.btnImpirmir.Name = "btnImpirmir"
    Me.btnImpirmir.Size = New System.Drawing.Size(127, 41)
    Me.btnImpirmir.TabIndex = 15
    Me.btnImpirmir.Text = "Imprimir"
    Me.btnImpirmir.UseVisualStyleBackColor = True
    '
    'dtDataInicial
    '
    Me.dtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtDataInicial.Location = New System.Drawing.Point(126, 39)
    Me.dtDataInicial.Name = "dtDataInicial"
    Me.dtDataInicial.Size = New System.Drawing.Size(17, 23)
    Me.dtDataInicial.TabIndex = 18
    '
    'dtDataFinal
    '
    Me.dtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtDataFinal.Location = New System.Drawing.Point(267, 39)
    Me.dtDataFinal.Name = "dtDataFinal"
    Me.dtDataFinal.Size = New System.Drawing.Size(17, 23)
    Me.dtDataFinal.TabIndex = 19
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(9, 87)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(78, 16)
    Me.Label3.TabIndex = 40
    Me.Label3.Text = "Contribuinte"
    '
    'CmbContribuinte
    '
    Me.CmbContribuinte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
    Me.CmbContribuinte.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.CmbContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.CmbContribuinte.FormattingEnabled = True
    Me.CmbContribuinte.Location = New System.Drawing.Point(12, 106)
    Me.CmbContribuinte.Name = "CmbContribuinte"
    Me.CmbContribuinte.Size = New System.Drawing.Size(306, 24)
    Me.CmbContribuinte.TabIndex = 39
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.dtDataFinal)
    Me.GroupBox1.Controls.Add(Me.dtDataInicial)
    Me.GroupBox1.Controls.Add(Me.txtDataFinal)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Controls.Add(Me.txtDataInicial)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Location = New System.Drawing.Point(10, 7)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(308, 72)
    Me.GroupBox1.TabIndex = 41
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Período"
    '
    'FrmRelAlteracaoValores
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(331, 200)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.CmbContribuinte)
    Me.Controls.Add(Me.btnImpirmir)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.Name = "FrmRelAlteracaoValores"
    Me.Text = "RELATÓRIO - Alteração de Valores"
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtDataFinal As System.Windows.Forms.TextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents txtDataInicial As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents btnImpirmir As System.Windows.Forms.Button
  Friend WithEvents dtDataInicial As System.Windows.Forms.DateTimePicker
  Friend WithEvents dtDataFinal As System.Windows.Forms.DateTimePicker
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
