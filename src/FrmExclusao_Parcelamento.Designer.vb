<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExclusao_Parcelamento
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
        Me.Frame = New System.Windows.Forms.Panel()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtDataExclusao = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.numero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dataparcelamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qtd_parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cddivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdsubdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.honorario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BtConfirma = New System.Windows.Forms.Button()
        Me.Frame.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.BtAdcContribuinte)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.TxtDataExclusao)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbSistema)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.ShapeContainer1)
        Me.Frame.Location = New System.Drawing.Point(1, 3)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(788, 95)
        Me.Frame.TabIndex = 0
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(75, 57)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 25)
        Me.BtAdcContribuinte.TabIndex = 181
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(523, 11)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(108, 16)
        Me.Label16.TabIndex = 69
        Me.Label16.Text = "Data Exclusão"
        '
        'TxtDataExclusao
        '
        Me.TxtDataExclusao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataExclusao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataExclusao.Location = New System.Drawing.Point(636, 6)
        Me.TxtDataExclusao.Name = "TxtDataExclusao"
        Me.TxtDataExclusao.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataExclusao.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(739, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(41, 33)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(624, 57)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastro.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(620, 38)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(390, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(393, 57)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(225, 24)
        Me.CmbSistema.TabIndex = 4
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(106, 57)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(281, 24)
        Me.CmbContribuinte.TabIndex = 3
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 57)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(62, 24)
        Me.TxtContribuinte.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "Contribuinte"
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(786, 93)
        Me.ShapeContainer1.TabIndex = 67
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.Gray
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 0
        Me.LineShape1.X2 = 785
        Me.LineShape1.Y1 = 33
        Me.LineShape1.Y2 = 33
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.numero, Me.dataparcelamento, Me.vencimento, Me.qtd_parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.correcao, Me.multa, Me.juros, Me.honorario, Me.valor_corrigido})
        Me.GridItens.Location = New System.Drawing.Point(1, 100)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(788, 272)
        Me.GridItens.TabIndex = 131
        '
        'numero
        '
        Me.numero.HeaderText = "Número"
        Me.numero.Name = "numero"
        Me.numero.ReadOnly = True
        Me.numero.Width = 50
        '
        'dataparcelamento
        '
        Me.dataparcelamento.HeaderText = "Parcelado em"
        Me.dataparcelamento.Name = "dataparcelamento"
        Me.dataparcelamento.ReadOnly = True
        Me.dataparcelamento.Width = 95
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        Me.vencimento.Width = 80
        '
        'qtd_parcela
        '
        Me.qtd_parcela.HeaderText = "Qtd. Parc."
        Me.qtd_parcela.MinimumWidth = 2
        Me.qtd_parcela.Name = "qtd_parcela"
        Me.qtd_parcela.ReadOnly = True
        Me.qtd_parcela.Width = 80
        '
        'cddivida
        '
        Me.cddivida.HeaderText = "D"
        Me.cddivida.Name = "cddivida"
        Me.cddivida.ReadOnly = True
        Me.cddivida.Width = 25
        '
        'cdsubdivida
        '
        Me.cdsubdivida.HeaderText = "SB"
        Me.cdsubdivida.Name = "cdsubdivida"
        Me.cdsubdivida.ReadOnly = True
        Me.cdsubdivida.Width = 25
        '
        'valor
        '
        Me.valor.HeaderText = "Vlr. Parcelado"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 99
        '
        'correcao
        '
        Me.correcao.HeaderText = "Correção"
        Me.correcao.Name = "correcao"
        Me.correcao.ReadOnly = True
        Me.correcao.Width = 60
        '
        'multa
        '
        Me.multa.HeaderText = "Multa"
        Me.multa.Name = "multa"
        Me.multa.ReadOnly = True
        Me.multa.Width = 60
        '
        'juros
        '
        Me.juros.HeaderText = "Juros"
        Me.juros.Name = "juros"
        Me.juros.ReadOnly = True
        Me.juros.Width = 60
        '
        'honorario
        '
        Me.honorario.HeaderText = "Honorário"
        Me.honorario.Name = "honorario"
        Me.honorario.ReadOnly = True
        Me.honorario.Width = 65
        '
        'valor_corrigido
        '
        Me.valor_corrigido.HeaderText = "Vlr. Corrigido"
        Me.valor_corrigido.Name = "valor_corrigido"
        Me.valor_corrigido.ReadOnly = True
        Me.valor_corrigido.Width = 90
        '
        'BtConfirma
        '
        Me.BtConfirma.Image = My.Resources.Resources.excluir1
        Me.BtConfirma.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtConfirma.Location = New System.Drawing.Point(589, 381)
        Me.BtConfirma.Name = "BtConfirma"
        Me.BtConfirma.Size = New System.Drawing.Size(199, 30)
        Me.BtConfirma.TabIndex = 132
        Me.BtConfirma.Text = "Excluir Parcelamento Selecionado"
        Me.BtConfirma.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtConfirma.UseVisualStyleBackColor = True
        '
        'FrmExclusao_Parcelamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(791, 418)
        Me.Controls.Add(Me.BtConfirma)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmExclusao_Parcelamento"
        Me.Text = "PARCELAMENTO - Exclusão de Parcelamento"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtDataExclusao As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents BtConfirma As System.Windows.Forms.Button
    Friend WithEvents numero As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dataparcelamento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vencimento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents qtd_parcela As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cddivida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cdsubdivida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents correcao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents multa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents juros As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents honorario As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_corrigido As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents BtAdcContribuinte As System.Windows.Forms.Button
End Class
