<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelCancelamento_Debitos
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
        Me.dtpDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.dtpDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.CmbModulo = New System.Windows.Forms.ComboBox()
        Me.lblSistema = New System.Windows.Forms.Label()
        Me.lblDataInicial = New System.Windows.Forms.Label()
        Me.lblDataFinal = New System.Windows.Forms.Label()
        Me.rbTodos = New System.Windows.Forms.RadioButton()
        Me.rbDividaAtiva = New System.Windows.Forms.RadioButton()
        Me.rbExercicio = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaCadastro = New System.Windows.Forms.RadioButton()
        Me.RaData = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmbMotivo_Cancelamento = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dtpDataFinal
        '
        Me.dtpDataFinal.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.dtpDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.dtpDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataFinal.Location = New System.Drawing.Point(227, 28)
        Me.dtpDataFinal.Name = "dtpDataFinal"
        Me.dtpDataFinal.Size = New System.Drawing.Size(110, 24)
        Me.dtpDataFinal.TabIndex = 1
        '
        'dtpDataInicial
        '
        Me.dtpDataInicial.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.dtpDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataInicial.Location = New System.Drawing.Point(64, 28)
        Me.dtpDataInicial.Name = "dtpDataInicial"
        Me.dtpDataInicial.Size = New System.Drawing.Size(112, 24)
        Me.dtpDataInicial.TabIndex = 0
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir1
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(117, 254)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(174, 41)
        Me.btnImprimir.TabIndex = 8
        Me.btnImprimir.Text = "Imprimir"
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'CmbModulo
        '
        Me.CmbModulo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbModulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbModulo.FormattingEnabled = True
        Me.CmbModulo.Items.AddRange(New Object() {"0 - Todos", "3 - ISS", "4 - Taxa de Licença,Funcionamento e Diversas"})
        Me.CmbModulo.Location = New System.Drawing.Point(12, 81)
        Me.CmbModulo.Name = "CmbModulo"
        Me.CmbModulo.Size = New System.Drawing.Size(383, 24)
        Me.CmbModulo.TabIndex = 2
        '
        'lblSistema
        '
        Me.lblSistema.AutoSize = True
        Me.lblSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSistema.Location = New System.Drawing.Point(9, 62)
        Me.lblSistema.Name = "lblSistema"
        Me.lblSistema.Size = New System.Drawing.Size(57, 16)
        Me.lblSistema.TabIndex = 40
        Me.lblSistema.Text = "Sistema"
        '
        'lblDataInicial
        '
        Me.lblDataInicial.AutoSize = True
        Me.lblDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataInicial.Location = New System.Drawing.Point(80, 9)
        Me.lblDataInicial.Name = "lblDataInicial"
        Me.lblDataInicial.Size = New System.Drawing.Size(74, 16)
        Me.lblDataInicial.TabIndex = 41
        Me.lblDataInicial.Text = "Data Inicial"
        '
        'lblDataFinal
        '
        Me.lblDataFinal.AutoSize = True
        Me.lblDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataFinal.Location = New System.Drawing.Point(242, 9)
        Me.lblDataFinal.Name = "lblDataFinal"
        Me.lblDataFinal.Size = New System.Drawing.Size(69, 16)
        Me.lblDataFinal.TabIndex = 42
        Me.lblDataFinal.Text = "Data Final"
        '
        'rbTodos
        '
        Me.rbTodos.AutoSize = True
        Me.rbTodos.Checked = True
        Me.rbTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbTodos.Location = New System.Drawing.Point(17, 169)
        Me.rbTodos.Name = "rbTodos"
        Me.rbTodos.Size = New System.Drawing.Size(66, 20)
        Me.rbTodos.TabIndex = 4
        Me.rbTodos.TabStop = True
        Me.rbTodos.Text = "Todos"
        Me.rbTodos.UseVisualStyleBackColor = True
        '
        'rbDividaAtiva
        '
        Me.rbDividaAtiva.AutoSize = True
        Me.rbDividaAtiva.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDividaAtiva.Location = New System.Drawing.Point(240, 169)
        Me.rbDividaAtiva.Name = "rbDividaAtiva"
        Me.rbDividaAtiva.Size = New System.Drawing.Size(155, 20)
        Me.rbDividaAtiva.TabIndex = 6
        Me.rbDividaAtiva.TabStop = True
        Me.rbDividaAtiva.Text = "Somente Dívida Ativa"
        Me.rbDividaAtiva.UseVisualStyleBackColor = True
        '
        'rbExercicio
        '
        Me.rbExercicio.AutoSize = True
        Me.rbExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbExercicio.Location = New System.Drawing.Point(96, 169)
        Me.rbExercicio.Name = "rbExercicio"
        Me.rbExercicio.Size = New System.Drawing.Size(138, 20)
        Me.rbExercicio.TabIndex = 5
        Me.rbExercicio.TabStop = True
        Me.rbExercicio.Text = "Somente Exercício"
        Me.rbExercicio.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaCadastro)
        Me.GroupBox1.Controls.Add(Me.RaData)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 202)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(365, 44)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Ordenar"
        '
        'RaCadastro
        '
        Me.RaCadastro.AutoSize = True
        Me.RaCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaCadastro.Location = New System.Drawing.Point(192, 16)
        Me.RaCadastro.Name = "RaCadastro"
        Me.RaCadastro.Size = New System.Drawing.Size(81, 20)
        Me.RaCadastro.TabIndex = 2
        Me.RaCadastro.TabStop = True
        Me.RaCadastro.Text = "Cadastro"
        Me.RaCadastro.UseVisualStyleBackColor = True
        '
        'RaData
        '
        Me.RaData.AutoSize = True
        Me.RaData.Checked = True
        Me.RaData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaData.Location = New System.Drawing.Point(101, 16)
        Me.RaData.Name = "RaData"
        Me.RaData.Size = New System.Drawing.Size(55, 20)
        Me.RaData.TabIndex = 1
        Me.RaData.TabStop = True
        Me.RaData.Text = "Data"
        Me.RaData.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(9, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 16)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Motivo"
        '
        'CmbMotivo_Cancelamento
        '
        Me.CmbMotivo_Cancelamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbMotivo_Cancelamento.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbMotivo_Cancelamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMotivo_Cancelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMotivo_Cancelamento.FormattingEnabled = True
        Me.CmbMotivo_Cancelamento.Location = New System.Drawing.Point(12, 127)
        Me.CmbMotivo_Cancelamento.Name = "CmbMotivo_Cancelamento"
        Me.CmbMotivo_Cancelamento.Size = New System.Drawing.Size(383, 24)
        Me.CmbMotivo_Cancelamento.TabIndex = 3
        '
        'FrmRelCancelamento_Debitos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 304)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.CmbMotivo_Cancelamento)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.rbExercicio)
        Me.Controls.Add(Me.rbDividaAtiva)
        Me.Controls.Add(Me.rbTodos)
        Me.Controls.Add(Me.lblDataFinal)
        Me.Controls.Add(Me.lblDataInicial)
        Me.Controls.Add(Me.CmbModulo)
        Me.Controls.Add(Me.lblSistema)
        Me.Controls.Add(Me.dtpDataFinal)
        Me.Controls.Add(Me.dtpDataInicial)
        Me.Controls.Add(Me.btnImprimir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRelCancelamento_Debitos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatório Cancelamento de Débitos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents CmbModulo As System.Windows.Forms.ComboBox
    Friend WithEvents lblSistema As System.Windows.Forms.Label
    Friend WithEvents lblDataInicial As System.Windows.Forms.Label
    Friend WithEvents lblDataFinal As System.Windows.Forms.Label
    Friend WithEvents rbTodos As System.Windows.Forms.RadioButton
    Friend WithEvents rbDividaAtiva As System.Windows.Forms.RadioButton
    Friend WithEvents rbExercicio As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaCadastro As System.Windows.Forms.RadioButton
    Friend WithEvents RaData As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As Label
    Friend WithEvents CmbMotivo_Cancelamento As ComboBox
End Class
