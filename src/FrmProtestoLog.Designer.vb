<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProtestoLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProtestoLog))
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome_arquivo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.usuario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipo_procedimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmbTipo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btConsultar = New System.Windows.Forms.Button()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.btLimpar = New System.Windows.Forms.Button()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQtdeSelecionada = New System.Windows.Forms.TextBox()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToOrderColumns = True
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.id, Me.data, Me.nome_arquivo, Me.usuario, Me.tipo_procedimento})
        Me.GridItens.Location = New System.Drawing.Point(12, 60)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(568, 271)
        Me.GridItens.TabIndex = 3
        '
        'seleciona
        '
        Me.seleciona.Frozen = True
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.seleciona.Width = 25
        '
        'id
        '
        Me.id.HeaderText = "idProtestoLog"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Visible = False
        '
        'data
        '
        Me.data.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.data.HeaderText = "Data"
        Me.data.Name = "data"
        Me.data.ReadOnly = True
        Me.data.Width = 55
        '
        'nome_arquivo
        '
        Me.nome_arquivo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.nome_arquivo.HeaderText = "Nome do Arquivo "
        Me.nome_arquivo.Name = "nome_arquivo"
        Me.nome_arquivo.ReadOnly = True
        Me.nome_arquivo.Width = 107
        '
        'usuario
        '
        Me.usuario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.usuario.HeaderText = "Usuário "
        Me.usuario.Name = "usuario"
        Me.usuario.ReadOnly = True
        Me.usuario.Width = 71
        '
        'tipo_procedimento
        '
        Me.tipo_procedimento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.tipo_procedimento.HeaderText = "Tipo do Arquivo"
        Me.tipo_procedimento.Name = "tipo_procedimento"
        Me.tipo_procedimento.ReadOnly = True
        Me.tipo_procedimento.Width = 98
        '
        'CmbTipo
        '
        Me.CmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo.FormattingEnabled = True
        Me.CmbTipo.Items.AddRange(New Object() {"REQISENTOIPTU", "CERTIDAO_NEGATIVA_IMOBILIARIO", "CERTIDAO_NEGATIVA_MOBILIARIO", "CERTIDAO_NEGATIVA_AGUA", "CERTIDAO_NEGATIVA_CONTRIBUINTE", "CERTIDAO_POSITIVA_IMOBILIARIO", "CERTIDAO_POSITIVA_MOBILIARIO", "CERTIDAO_POSITIVA_AGUA"})
        Me.CmbTipo.Location = New System.Drawing.Point(12, 28)
        Me.CmbTipo.Name = "CmbTipo"
        Me.CmbTipo.Size = New System.Drawing.Size(343, 24)
        Me.CmbTipo.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Tipo de Arquivo:"
        '
        'btConsultar
        '
        Me.btConsultar.Image = My.Resources.Resources.pesquisa
        Me.btConsultar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btConsultar.Location = New System.Drawing.Point(361, 24)
        Me.btConsultar.Name = "btConsultar"
        Me.btConsultar.Size = New System.Drawing.Size(79, 30)
        Me.btConsultar.TabIndex = 2
        Me.btConsultar.Text = "Consultar"
        Me.btConsultar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btConsultar.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.btnImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(465, 343)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(115, 34)
        Me.btnImprimir.TabIndex = 8
        Me.btnImprimir.Text = "Imprimir Relatório"
        Me.btnImprimir.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'btLimpar
        '
        Me.btLimpar.Image = My.Resources.Resources.limpar
        Me.btLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btLimpar.Location = New System.Drawing.Point(393, 343)
        Me.btLimpar.Name = "btLimpar"
        Me.btLimpar.Size = New System.Drawing.Size(66, 34)
        Me.btLimpar.TabIndex = 7
        Me.btLimpar.Text = "Limpar"
        Me.btLimpar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btLimpar.UseVisualStyleBackColor = True
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Location = New System.Drawing.Point(12, 337)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(72, 17)
        Me.ch_sel.TabIndex = 4
        Me.ch_sel.Text = "Sel. Tudo"
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(87, 337)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Qtde Selecionada"
        '
        'txtQtdeSelecionada
        '
        Me.txtQtdeSelecionada.Enabled = False
        Me.txtQtdeSelecionada.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQtdeSelecionada.Location = New System.Drawing.Point(90, 353)
        Me.txtQtdeSelecionada.MaxLength = 15
        Me.txtQtdeSelecionada.Name = "txtQtdeSelecionada"
        Me.txtQtdeSelecionada.Size = New System.Drawing.Size(89, 24)
        Me.txtQtdeSelecionada.TabIndex = 6
        Me.txtQtdeSelecionada.Text = "0"
        Me.txtQtdeSelecionada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmProtestoLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(592, 389)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.btLimpar)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtQtdeSelecionada)
        Me.Controls.Add(Me.btConsultar)
        Me.Controls.Add(Me.CmbTipo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GridItens)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmProtestoLog"
        Me.Text = "Controle de Protesto(s) - Log "
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents CmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btConsultar As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btLimpar As System.Windows.Forms.Button
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtQtdeSelecionada As System.Windows.Forms.TextBox
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome_arquivo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents usuario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tipo_procedimento As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
