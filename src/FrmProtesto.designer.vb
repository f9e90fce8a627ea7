<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProtesto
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
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.exercicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.certidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vrCorrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cpfcnpj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.transmitido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQtdeSelecionada = New System.Windows.Forms.TextBox()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.btConsultar = New System.Windows.Forms.Button()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtData = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.btGerar = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.exercicio, Me.certidao, Me.contribuinte, Me.sistema, Me.cadastro, Me.vrCorrigido, Me.cpfcnpj, Me.transmitido})
        Me.GridItens.Location = New System.Drawing.Point(12, 48)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(638, 273)
        Me.GridItens.TabIndex = 149
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'exercicio
        '
        Me.exercicio.HeaderText = "Exercício"
        Me.exercicio.Name = "exercicio"
        Me.exercicio.ReadOnly = True
        Me.exercicio.Width = 70
        '
        'certidao
        '
        Me.certidao.HeaderText = "Certidão"
        Me.certidao.Name = "certidao"
        Me.certidao.Width = 70
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contribuinte"
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.Width = 220
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.Width = 70
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.Width = 70
        '
        'vrCorrigido
        '
        Me.vrCorrigido.HeaderText = "Vr. Corrigido"
        Me.vrCorrigido.Name = "vrCorrigido"
        Me.vrCorrigido.Width = 70
        '
        'cpfcnpj
        '
        Me.cpfcnpj.HeaderText = "Cpf\Cnpj"
        Me.cpfcnpj.Name = "cpfcnpj"
        Me.cpfcnpj.ReadOnly = True
        '
        'transmitido
        '
        Me.transmitido.HeaderText = "transmitido"
        Me.transmitido.Name = "transmitido"
        Me.transmitido.ReadOnly = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 355)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 13)
        Me.Label12.TabIndex = 153
        Me.Label12.Text = "Qtde Selecionada:"
        '
        'txtQtdeSelecionada
        '
        Me.txtQtdeSelecionada.Enabled = False
        Me.txtQtdeSelecionada.Location = New System.Drawing.Point(110, 351)
        Me.txtQtdeSelecionada.MaxLength = 15
        Me.txtQtdeSelecionada.Name = "txtQtdeSelecionada"
        Me.txtQtdeSelecionada.Size = New System.Drawing.Size(48, 20)
        Me.txtQtdeSelecionada.TabIndex = 152
        Me.txtQtdeSelecionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Location = New System.Drawing.Point(12, 327)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(72, 17)
        Me.ch_sel.TabIndex = 154
        Me.ch_sel.Text = "Sel. Tudo"
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'btConsultar
        '
        Me.btConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btConsultar.Location = New System.Drawing.Point(558, 12)
        Me.btConsultar.Name = "btConsultar"
        Me.btConsultar.Size = New System.Drawing.Size(92, 30)
        Me.btConsultar.TabIndex = 1
        Me.btConsultar.Text = "Consultar"
        Me.btConsultar.UseVisualStyleBackColor = True
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(235, 12)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(52, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(217, 16)
        Me.Label1.TabIndex = 157
        Me.Label1.Text = "Certidões emitidas no exercício de:"
        '
        'TxtData
        '
        Me.TxtData.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData.Location = New System.Drawing.Point(235, 347)
        Me.TxtData.Name = "TxtData"
        Me.TxtData.Size = New System.Drawing.Size(119, 24)
        Me.TxtData.TabIndex = 159
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(232, 331)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 160
        Me.Label2.Text = "Data Remessa"
        '
        'btLimpar
        '
        Me.btLimpar.Image = Global.Arrecadacao.My.Resources.Resources.cancelar2
        Me.btLimpar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btLimpar.Location = New System.Drawing.Point(369, 331)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(90, 40)
        Me.btLimpar.TabIndex = 158
        Me.btLimpar.Text = "Limpar"
        Me.btLimpar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btLimpar.UseVisualStyleBackColor = True
        '
        'btGerar
        '
        Me.btGerar.Enabled = False
        Me.btGerar.Image = Global.Arrecadacao.My.Resources.Resources.ico_salvar
        Me.btGerar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btGerar.Location = New System.Drawing.Point(559, 331)
        Me.btGerar.Name = "btGerar"
        Me.btGerar.Size = New System.Drawing.Size(90, 40)
        Me.btGerar.TabIndex = 3
        Me.btGerar.Text = "Gerar Arquivo "
        Me.btGerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btGerar.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = Global.Arrecadacao.My.Resources.Resources.admin_interrogacao
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(464, 331)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 40)
        Me.Button1.TabIndex = 161
        Me.Button1.Text = "Validar Seleção"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmProtesto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 385)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtData)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btGerar)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtQtdeSelecionada)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.btConsultar)
        Me.MaximizeBox = False
        Me.Name = "FrmProtesto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Protesto(s)"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btConsultar As System.Windows.Forms.Button
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtQtdeSelecionada As System.Windows.Forms.TextBox
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents btGerar As System.Windows.Forms.Button
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents TxtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents exercicio As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents certidao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents contribuinte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sistema As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cadastro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vrCorrigido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cpfcnpj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents transmitido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
