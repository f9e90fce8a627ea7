<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProtesto_Transmissao_Cancelamento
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
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_remessa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome_praca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome_arquivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQtdeSelecionada = New System.Windows.Forms.TextBox()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.btConsultar = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaCancelamento = New System.Windows.Forms.RadioButton()
        Me.RaDesistencia = New System.Windows.Forms.RadioButton()
        Me.RaAutCancel = New System.Windows.Forms.RadioButton()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(241, 12)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(48, 24)
        Me.TxtExercicio.TabIndex = 166
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(228, 16)
        Me.Label1.TabIndex = 169
        Me.Label1.Text = "Arquivo(s) gerado(s) no exercício de:"
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.id, Me.data_remessa, Me.nome_praca, Me.nome_arquivo})
        Me.GridItens.Location = New System.Drawing.Point(7, 97)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(607, 217)
        Me.GridItens.TabIndex = 168
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'id
        '
        Me.id.HeaderText = "Controle"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        '
        'data_remessa
        '
        Me.data_remessa.HeaderText = "Data da Remessa"
        Me.data_remessa.Name = "data_remessa"
        Me.data_remessa.ReadOnly = True
        Me.data_remessa.Width = 120
        '
        'nome_praca
        '
        Me.nome_praca.HeaderText = "Praça"
        Me.nome_praca.Name = "nome_praca"
        Me.nome_praca.Width = 120
        '
        'nome_arquivo
        '
        Me.nome_arquivo.HeaderText = "Arquivo"
        Me.nome_arquivo.Name = "nome_arquivo"
        Me.nome_arquivo.Width = 220
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_internet
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(522, 322)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 40)
        Me.Button1.TabIndex = 173
        Me.Button1.Text = "Transmitir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 341)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 13)
        Me.Label12.TabIndex = 172
        Me.Label12.Text = "Qtde Selecionada:"
        '
        'txtQtdeSelecionada
        '
        Me.txtQtdeSelecionada.Enabled = False
        Me.txtQtdeSelecionada.Location = New System.Drawing.Point(103, 337)
        Me.txtQtdeSelecionada.MaxLength = 15
        Me.txtQtdeSelecionada.Name = "txtQtdeSelecionada"
        Me.txtQtdeSelecionada.Size = New System.Drawing.Size(48, 20)
        Me.txtQtdeSelecionada.TabIndex = 171
        Me.txtQtdeSelecionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Location = New System.Drawing.Point(7, 320)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(72, 17)
        Me.ch_sel.TabIndex = 170
        Me.ch_sel.Text = "Sel. Tudo"
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'btConsultar
        '
        Me.btConsultar.Image = My.Resources.Resources.pesquisa1
        Me.btConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btConsultar.Location = New System.Drawing.Point(529, 26)
        Me.btConsultar.Name = "btConsultar"
        Me.btConsultar.Size = New System.Drawing.Size(78, 42)
        Me.btConsultar.TabIndex = 167
        Me.btConsultar.Text = "Consultar"
        Me.btConsultar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btConsultar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaAutCancel)
        Me.GroupBox1.Controls.Add(Me.RaCancelamento)
        Me.GroupBox1.Controls.Add(Me.RaDesistencia)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 45)
        Me.GroupBox1.TabIndex = 174
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo"
        '
        'RaCancelamento
        '
        Me.RaCancelamento.AutoSize = True
        Me.RaCancelamento.Location = New System.Drawing.Point(95, 17)
        Me.RaCancelamento.Name = "RaCancelamento"
        Me.RaCancelamento.Size = New System.Drawing.Size(93, 17)
        Me.RaCancelamento.TabIndex = 1
        Me.RaCancelamento.Text = "Cancelamento"
        Me.RaCancelamento.UseVisualStyleBackColor = True
        '
        'RaDesistencia
        '
        Me.RaDesistencia.AutoSize = True
        Me.RaDesistencia.Checked = True
        Me.RaDesistencia.Location = New System.Drawing.Point(9, 17)
        Me.RaDesistencia.Name = "RaDesistencia"
        Me.RaDesistencia.Size = New System.Drawing.Size(80, 17)
        Me.RaDesistencia.TabIndex = 0
        Me.RaDesistencia.TabStop = True
        Me.RaDesistencia.Text = "Desistência"
        Me.RaDesistencia.UseVisualStyleBackColor = True
        '
        'RaAutCancel
        '
        Me.RaAutCancel.AutoSize = True
        Me.RaAutCancel.Location = New System.Drawing.Point(195, 17)
        Me.RaAutCancel.Name = "RaAutCancel"
        Me.RaAutCancel.Size = New System.Drawing.Size(167, 17)
        Me.RaAutCancel.TabIndex = 2
        Me.RaAutCancel.Text = "Autorização de Cancelamento"
        Me.RaAutCancel.UseVisualStyleBackColor = True
        '
        'FrmProtesto_Transmissao_Cancelamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 369)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtQtdeSelecionada)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.btConsultar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmProtesto_Transmissao_Cancelamento"
        Me.Text = "Cancelamento\Desistência WebService"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_remessa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome_praca As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome_arquivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtQtdeSelecionada As System.Windows.Forms.TextBox
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents btConsultar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RaCancelamento As System.Windows.Forms.RadioButton
    Friend WithEvents RaDesistencia As System.Windows.Forms.RadioButton
    Friend WithEvents RaAutCancel As System.Windows.Forms.RadioButton
End Class
