<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExclusaoBaixaDam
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
Me.GroupBox1 = New System.Windows.Forms.GroupBox()
Me.TxtDam = New System.Windows.Forms.TextBox()
Me.Label9 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.TxtDataExclusao = New System.Windows.Forms.DateTimePicker()
Me.Label13 = New System.Windows.Forms.Label()
Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
Me.Button1 = New System.Windows.Forms.Button()
Me.GroupBox2 = New System.Windows.Forms.GroupBox()
Me.GridItens = New System.Windows.Forms.DataGridView()
Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.dam = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.pagamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.credito = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.valorpago = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.btExcluir = New System.Windows.Forms.Button()
Me.GroupBox1.SuspendLayout()
Me.GroupBox2.SuspendLayout()
CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'GroupBox1
'
Me.GroupBox1.Controls.Add(Me.TxtDam)
Me.GroupBox1.Controls.Add(Me.Label9)
Me.GroupBox1.Controls.Add(Me.Label2)
Me.GroupBox1.Controls.Add(Me.TxtDataExclusao)
Me.GroupBox1.Controls.Add(Me.Label13)
Me.GroupBox1.Controls.Add(Me.CmbContribuinte)
Me.GroupBox1.Controls.Add(Me.Button1)
Me.GroupBox1.Location = New System.Drawing.Point(5, 6)
Me.GroupBox1.Name = "GroupBox1"
Me.GroupBox1.Size = New System.Drawing.Size(755, 72)
Me.GroupBox1.TabIndex = 0
Me.GroupBox1.TabStop = False
'
'TxtDam
'
Me.TxtDam.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.TxtDam.Location = New System.Drawing.Point(142, 37)
Me.TxtDam.MaxLength = 10
Me.TxtDam.Name = "TxtDam"
Me.TxtDam.Size = New System.Drawing.Size(92, 24)
Me.TxtDam.TabIndex = 2
'
'Label9
'
Me.Label9.AutoSize = True
Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label9.Location = New System.Drawing.Point(139, 18)
Me.Label9.Name = "Label9"
Me.Label9.Size = New System.Drawing.Size(59, 16)
Me.Label9.TabIndex = 60
Me.Label9.Text = "DAM N.º"
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label2.Location = New System.Drawing.Point(3, 19)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(114, 16)
Me.Label2.TabIndex = 58
Me.Label2.Text = "Data da Exclusão"
'
'TxtDataExclusao
'
Me.TxtDataExclusao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.TxtDataExclusao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
Me.TxtDataExclusao.Location = New System.Drawing.Point(6, 37)
Me.TxtDataExclusao.Name = "TxtDataExclusao"
Me.TxtDataExclusao.Size = New System.Drawing.Size(119, 24)
Me.TxtDataExclusao.TabIndex = 1
'
'Label13
'
Me.Label13.AutoSize = True
Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label13.Location = New System.Drawing.Point(252, 19)
Me.Label13.Name = "Label13"
Me.Label13.Size = New System.Drawing.Size(78, 16)
Me.Label13.TabIndex = 56
Me.Label13.Text = "Contribuinte"
'
'CmbContribuinte
'
Me.CmbContribuinte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
Me.CmbContribuinte.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
Me.CmbContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.CmbContribuinte.FormattingEnabled = True
Me.CmbContribuinte.Location = New System.Drawing.Point(255, 37)
Me.CmbContribuinte.Name = "CmbContribuinte"
Me.CmbContribuinte.Size = New System.Drawing.Size(407, 24)
Me.CmbContribuinte.TabIndex = 3
'
'Button1
'
Me.Button1.Image = My.Resources.Resources.pesquisa
Me.Button1.Location = New System.Drawing.Point(686, 18)
Me.Button1.Name = "Button1"
Me.Button1.Size = New System.Drawing.Size(48, 43)
Me.Button1.TabIndex = 4
Me.Button1.UseVisualStyleBackColor = True
'
'GroupBox2
'
Me.GroupBox2.Controls.Add(Me.GridItens)
Me.GroupBox2.Location = New System.Drawing.Point(5, 84)
Me.GroupBox2.Name = "GroupBox2"
Me.GroupBox2.Size = New System.Drawing.Size(755, 210)
Me.GroupBox2.TabIndex = 3
Me.GroupBox2.TabStop = False
'
'GridItens
'
Me.GridItens.AllowUserToAddRows = False
Me.GridItens.AllowUserToDeleteRows = False
Me.GridItens.AllowUserToResizeColumns = False
Me.GridItens.AllowUserToResizeRows = False
Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.dam, Me.pagamento, Me.credito, Me.valorpago})
Me.GridItens.Location = New System.Drawing.Point(67, 19)
Me.GridItens.MultiSelect = False
Me.GridItens.Name = "GridItens"
Me.GridItens.ReadOnly = True
Me.GridItens.RowHeadersVisible = False
Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
Me.GridItens.Size = New System.Drawing.Size(622, 177)
Me.GridItens.TabIndex = 114
'
'id
'
Me.id.HeaderText = "ID"
Me.id.Name = "id"
Me.id.ReadOnly = True
Me.id.Width = 50
'
'dam
'
Me.dam.HeaderText = "DAM N.º"
Me.dam.Name = "dam"
Me.dam.ReadOnly = True
'
'pagamento
'
Me.pagamento.HeaderText = "Data de Pagamento"
Me.pagamento.Name = "pagamento"
Me.pagamento.ReadOnly = True
Me.pagamento.Width = 150
'
'credito
'
Me.credito.HeaderText = "Data do Crédito"
Me.credito.Name = "credito"
Me.credito.ReadOnly = True
Me.credito.Width = 150
'
'valorpago
'
Me.valorpago.HeaderText = "Valor Pago"
Me.valorpago.Name = "valorpago"
Me.valorpago.ReadOnly = True
Me.valorpago.Width = 150
'
'btExcluir
'
Me.btExcluir.Image = My.Resources.Resources.excluir
Me.btExcluir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
Me.btExcluir.Location = New System.Drawing.Point(629, 304)
Me.btExcluir.Name = "btExcluir"
Me.btExcluir.Size = New System.Drawing.Size(121, 31)
Me.btExcluir.TabIndex = 4
Me.btExcluir.Text = "Excluir Baixa"
Me.btExcluir.UseVisualStyleBackColor = True
'
'FrmExclusaoBaixaDam
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.ClientSize = New System.Drawing.Size(761, 342)
Me.Controls.Add(Me.btExcluir)
Me.Controls.Add(Me.GroupBox2)
Me.Controls.Add(Me.GroupBox1)
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.MaximizeBox = False
Me.Name = "FrmExclusaoBaixaDam"
Me.Text = "BAIXA - Exclusão Baixa DAM"
Me.GroupBox1.ResumeLayout(False)
Me.GroupBox1.PerformLayout()
Me.GroupBox2.ResumeLayout(False)
CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)

End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TxtDam As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtDataExclusao As DateTimePicker
    Friend WithEvents Label13 As Label
    Friend WithEvents CmbContribuinte As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GridItens As DataGridView
    Friend WithEvents btExcluir As Button
    Friend WithEvents id As DataGridViewTextBoxColumn
    Friend WithEvents dam As DataGridViewTextBoxColumn
    Friend WithEvents pagamento As DataGridViewTextBoxColumn
    Friend WithEvents credito As DataGridViewTextBoxColumn
    Friend WithEvents valorpago As DataGridViewTextBoxColumn
End Class
