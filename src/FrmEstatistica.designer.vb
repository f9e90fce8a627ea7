<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEstatistica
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtExercicio = New System.Windows.Forms.TextBox()
        Me.gbSeparar = New System.Windows.Forms.GroupBox()
        Me.cbQuadra = New System.Windows.Forms.CheckBox()
        Me.cbBairro = New System.Windows.Forms.CheckBox()
        Me.cbLoteamento = New System.Windows.Forms.CheckBox()
        Me.cbSetor = New System.Windows.Forms.CheckBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.btPesquisa = New System.Windows.Forms.Button()
        Me.setor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bairro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.loteamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quadra = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.casas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.terrenos = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbSeparar.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Exercício"
        '
        'txtExercicio
        '
        Me.txtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExercicio.Location = New System.Drawing.Point(3, 23)
        Me.txtExercicio.MaxLength = 4
        Me.txtExercicio.Name = "txtExercicio"
        Me.txtExercicio.Size = New System.Drawing.Size(50, 24)
        Me.txtExercicio.TabIndex = 1
        '
        'gbSeparar
        '
        Me.gbSeparar.Controls.Add(Me.cbQuadra)
        Me.gbSeparar.Controls.Add(Me.cbBairro)
        Me.gbSeparar.Controls.Add(Me.cbLoteamento)
        Me.gbSeparar.Controls.Add(Me.cbSetor)
        Me.gbSeparar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSeparar.Location = New System.Drawing.Point(3, 53)
        Me.gbSeparar.Name = "gbSeparar"
        Me.gbSeparar.Size = New System.Drawing.Size(324, 46)
        Me.gbSeparar.TabIndex = 2
        Me.gbSeparar.TabStop = False
        Me.gbSeparar.Text = "Separar por"
        '
        'cbQuadra
        '
        Me.cbQuadra.AutoSize = True
        Me.cbQuadra.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbQuadra.Location = New System.Drawing.Point(244, 19)
        Me.cbQuadra.Name = "cbQuadra"
        Me.cbQuadra.Size = New System.Drawing.Size(72, 20)
        Me.cbQuadra.TabIndex = 9
        Me.cbQuadra.Text = "Quadra"
        Me.cbQuadra.UseVisualStyleBackColor = True
        '
        'cbBairro
        '
        Me.cbBairro.AutoSize = True
        Me.cbBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBairro.Location = New System.Drawing.Point(71, 19)
        Me.cbBairro.Name = "cbBairro"
        Me.cbBairro.Size = New System.Drawing.Size(63, 20)
        Me.cbBairro.TabIndex = 6
        Me.cbBairro.Text = "Bairro"
        Me.cbBairro.UseVisualStyleBackColor = True
        '
        'cbLoteamento
        '
        Me.cbLoteamento.AutoSize = True
        Me.cbLoteamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLoteamento.Location = New System.Drawing.Point(140, 19)
        Me.cbLoteamento.Name = "cbLoteamento"
        Me.cbLoteamento.Size = New System.Drawing.Size(98, 20)
        Me.cbLoteamento.TabIndex = 5
        Me.cbLoteamento.Text = "Loteamento"
        Me.cbLoteamento.UseVisualStyleBackColor = True
        '
        'cbSetor
        '
        Me.cbSetor.AutoSize = True
        Me.cbSetor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSetor.Location = New System.Drawing.Point(6, 19)
        Me.cbSetor.Name = "cbSetor"
        Me.cbSetor.Size = New System.Drawing.Size(59, 20)
        Me.cbSetor.TabIndex = 4
        Me.cbSetor.Text = "Setor"
        Me.cbSetor.UseVisualStyleBackColor = True
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.setor, Me.bairro, Me.loteamento, Me.quadra, Me.casas, Me.terrenos})
        Me.GridItens.Location = New System.Drawing.Point(3, 99)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(420, 259)
        Me.GridItens.TabIndex = 114
        '
        'btPesquisa
        '
        Me.btPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPesquisa.Image = Global.Arrecadacao.My.Resources.Resources.pesquisa
        Me.btPesquisa.Location = New System.Drawing.Point(333, 62)
        Me.btPesquisa.Name = "btPesquisa"
        Me.btPesquisa.Size = New System.Drawing.Size(90, 30)
        Me.btPesquisa.TabIndex = 136
        Me.btPesquisa.Text = "Consultar"
        Me.btPesquisa.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btPesquisa.UseVisualStyleBackColor = True
        '
        'setor
        '
        Me.setor.HeaderText = "Setor"
        Me.setor.Name = "setor"
        Me.setor.Width = 50
        '
        'bairro
        '
        Me.bairro.HeaderText = "Bairro"
        Me.bairro.Name = "bairro"
        '
        'loteamento
        '
        Me.loteamento.HeaderText = "Loteamento"
        Me.loteamento.Name = "loteamento"
        Me.loteamento.Width = 70
        '
        'quadra
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.quadra.DefaultCellStyle = DataGridViewCellStyle1
        Me.quadra.HeaderText = "Quadra"
        Me.quadra.Name = "quadra"
        Me.quadra.Width = 50
        '
        'casas
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.casas.DefaultCellStyle = DataGridViewCellStyle2
        Me.casas.HeaderText = "Terrenos"
        Me.casas.Name = "casas"
        Me.casas.Width = 45
        '
        'terrenos
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.terrenos.DefaultCellStyle = DataGridViewCellStyle3
        Me.terrenos.HeaderText = "Casas"
        Me.terrenos.Name = "terrenos"
        Me.terrenos.Width = 55
        '
        'FrmEstatistica
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 364)
        Me.Controls.Add(Me.btPesquisa)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.gbSeparar)
        Me.Controls.Add(Me.txtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmEstatistica"
        Me.Text = "Estatística"
        Me.gbSeparar.ResumeLayout(False)
        Me.gbSeparar.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents gbSeparar As System.Windows.Forms.GroupBox
    Friend WithEvents cbQuadra As System.Windows.Forms.CheckBox
    Friend WithEvents cbBairro As System.Windows.Forms.CheckBox
    Friend WithEvents cbLoteamento As System.Windows.Forms.CheckBox
    Friend WithEvents cbSetor As System.Windows.Forms.CheckBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents btPesquisa As System.Windows.Forms.Button
    Friend WithEvents setor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents bairro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents loteamento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quadra As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents casas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents terrenos As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
