<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProtesto_Transmissao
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
        Me.btConsultar = New System.Windows.Forms.Button()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQtdeSelecionada = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtExercicio
        '
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(259, 8)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(52, 24)
        Me.TxtExercicio.TabIndex = 158
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(241, 16)
        Me.Label1.TabIndex = 161
        Me.Label1.Text = "Remessa(s) gerada(s) no exercício de:"
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.id, Me.data_remessa, Me.nome_praca, Me.nome_arquivo})
        Me.GridItens.Location = New System.Drawing.Point(12, 44)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(607, 273)
        Me.GridItens.TabIndex = 160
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
        'btConsultar
        '
        Me.btConsultar.Image = My.Resources.Resources.pesquisa1
        Me.btConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btConsultar.Location = New System.Drawing.Point(527, 8)
        Me.btConsultar.Name = "btConsultar"
        Me.btConsultar.Size = New System.Drawing.Size(92, 30)
        Me.btConsultar.TabIndex = 159
        Me.btConsultar.Text = "Consultar"
        Me.btConsultar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btConsultar.UseVisualStyleBackColor = True
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Location = New System.Drawing.Point(12, 323)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(72, 17)
        Me.ch_sel.TabIndex = 162
        Me.ch_sel.Text = "Sel. Tudo"
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 344)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 13)
        Me.Label12.TabIndex = 164
        Me.Label12.Text = "Qtde Selecionada:"
        '
        'txtQtdeSelecionada
        '
        Me.txtQtdeSelecionada.Enabled = False
        Me.txtQtdeSelecionada.Location = New System.Drawing.Point(108, 340)
        Me.txtQtdeSelecionada.MaxLength = 15
        Me.txtQtdeSelecionada.Name = "txtQtdeSelecionada"
        Me.txtQtdeSelecionada.Size = New System.Drawing.Size(48, 20)
        Me.txtQtdeSelecionada.TabIndex = 163
        Me.txtQtdeSelecionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_internet
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(527, 322)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(92, 40)
        Me.Button1.TabIndex = 165
        Me.Button1.Text = "Transmitir"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmProtesto_Transmissao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(626, 366)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtQtdeSelecionada)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.btConsultar)
        Me.Name = "FrmProtesto_Transmissao"
        Me.Text = "FrmProtesto_Transmissao"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents btConsultar As System.Windows.Forms.Button
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_remessa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome_praca As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome_arquivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtQtdeSelecionada As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
