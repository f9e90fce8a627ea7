<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCadastros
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.TxtSistema = New System.Windows.Forms.TextBox()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.BtValorVenal = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.TxtNomeContribuinte = New System.Windows.Forms.TextBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.endereco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FrameConfirma.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.TxtSistema)
        Me.FrameConfirma.Controls.Add(Me.TxtCadastro)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.BtValorVenal)
        Me.FrameConfirma.Controls.Add(Me.Button3)
        Me.FrameConfirma.Controls.Add(Me.Button2)
        Me.FrameConfirma.Controls.Add(Me.Button1)
        Me.FrameConfirma.Controls.Add(Me.TxtContribuinte)
        Me.FrameConfirma.Controls.Add(Me.TxtNomeContribuinte)
        Me.FrameConfirma.Controls.Add(Me.GridItens)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(1, -2)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(754, 392)
        Me.FrameConfirma.TabIndex = 2
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'TxtSistema
        '
        Me.TxtSistema.Location = New System.Drawing.Point(357, 212)
        Me.TxtSistema.Name = "TxtSistema"
        Me.TxtSistema.Size = New System.Drawing.Size(40, 20)
        Me.TxtSistema.TabIndex = 121
        Me.TxtSistema.Visible = False
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Location = New System.Drawing.Point(357, 238)
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(40, 20)
        Me.TxtCadastro.TabIndex = 126
        Me.TxtCadastro.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.guias
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(582, 344)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(131, 34)
        Me.Button4.TabIndex = 125
        Me.Button4.Text = "DAM"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'BtValorVenal
        '
        Me.BtValorVenal.Image = My.Resources.Resources.ico_imprimir
        Me.BtValorVenal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtValorVenal.Location = New System.Drawing.Point(308, 345)
        Me.BtValorVenal.Name = "BtValorVenal"
        Me.BtValorVenal.Size = New System.Drawing.Size(131, 34)
        Me.BtValorVenal.TabIndex = 124
        Me.BtValorVenal.Text = "Certidão Valor Venal"
        Me.BtValorVenal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtValorVenal.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.consultar
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(445, 344)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(131, 34)
        Me.Button3.TabIndex = 123
        Me.Button3.Text = "Consulta Geral"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.ico_imprimir
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(171, 345)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(131, 34)
        Me.Button2.TabIndex = 122
        Me.Button2.Text = "Certidão Negativa"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.softwares_ico
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(34, 345)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(131, 34)
        Me.Button1.TabIndex = 121
        Me.Button1.Text = "Abrir Cadastro"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Location = New System.Drawing.Point(18, 345)
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(40, 20)
        Me.TxtContribuinte.TabIndex = 120
        Me.TxtContribuinte.Visible = False
        '
        'TxtNomeContribuinte
        '
        Me.TxtNomeContribuinte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TxtNomeContribuinte.Enabled = False
        Me.TxtNomeContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNomeContribuinte.Location = New System.Drawing.Point(18, 25)
        Me.TxtNomeContribuinte.Name = "TxtNomeContribuinte"
        Me.TxtNomeContribuinte.Size = New System.Drawing.Size(718, 19)
        Me.TxtNomeContribuinte.TabIndex = 119
        Me.TxtNomeContribuinte.Text = "TxtContribuinte"
        Me.TxtNomeContribuinte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridItens.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sistema, Me.descricao, Me.cadastro, Me.endereco})
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridItens.DefaultCellStyle = DataGridViewCellStyle24
        Me.GridItens.Location = New System.Drawing.Point(18, 50)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridItens.RowHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(718, 289)
        Me.GridItens.TabIndex = 118
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'descricao
        '
        Me.descricao.HeaderText = ""
        Me.descricao.Name = "descricao"
        Me.descricao.ReadOnly = True
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        '
        'endereco
        '
        Me.endereco.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.endereco.HeaderText = "Endereço"
        Me.endereco.Name = "endereco"
        Me.endereco.ReadOnly = True
        Me.endereco.Width = 78
        '
        'FrmCadastros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 392)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmCadastros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CADASTROS"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
