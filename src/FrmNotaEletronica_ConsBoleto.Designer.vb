<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_ConsBoleto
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
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha
        Me.FrameDetalhe = New System.Windows.Forms.Panel
        Me.DataGridView2 = New System.Windows.Forms.DataGridView
        Me.BtImprimir = New System.Windows.Forms.Button
        Me.BtDetalhar = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker
        Me.Label40 = New System.Windows.Forms.Label
        Me.BtConsulta = New System.Windows.Forms.Button
        Me.CmbCadFiscal = New System.Windows.Forms.ComboBox
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.FrameConfirma.SuspendLayout()
        Me.FrameDetalhe.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.FrameDetalhe)
        Me.FrameConfirma.Controls.Add(Me.BtImprimir)
        Me.FrameConfirma.Controls.Add(Me.BtDetalhar)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.DataGridView1)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = BlueActivity.Controls.Corner.All
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.TopRight
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-3, 3)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(771, 465)
        Me.FrameConfirma.TabIndex = 2
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'FrameDetalhe
        '
        Me.FrameDetalhe.Controls.Add(Me.DataGridView2)
        Me.FrameDetalhe.Location = New System.Drawing.Point(118, 181)
        Me.FrameDetalhe.Name = "FrameDetalhe"
        Me.FrameDetalhe.Size = New System.Drawing.Size(540, 154)
        Me.FrameDetalhe.TabIndex = 161
        Me.FrameDetalhe.Visible = False
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(515, 125)
        Me.DataGridView2.TabIndex = 0
        '
        'BtImprimir
        '
        Me.BtImprimir.Image = My.Resources.Resources.ico_imprimir
        Me.BtImprimir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtImprimir.Location = New System.Drawing.Point(598, 407)
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(131, 32)
        Me.BtImprimir.TabIndex = 160
        Me.BtImprimir.Text = "Imprimir Consulta"
        Me.BtImprimir.UseVisualStyleBackColor = True
        '
        'BtDetalhar
        '
        Me.BtDetalhar.Image = My.Resources.Resources.detalhar
        Me.BtDetalhar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDetalhar.Location = New System.Drawing.Point(461, 407)
        Me.BtDetalhar.Name = "BtDetalhar"
        Me.BtDetalhar.Size = New System.Drawing.Size(131, 32)
        Me.BtDetalhar.TabIndex = 158
        Me.BtDetalhar.Text = "Detalhar Boleto"
        Me.BtDetalhar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtDetalhar.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.BtConsulta)
        Me.GroupBox1.Controls.Add(Me.CmbCadFiscal)
        Me.GroupBox1.Controls.Add(Me.TxtCpfCnpj)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 18)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(739, 97)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Prestador"
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFin.Location = New System.Drawing.Point(348, 66)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFin.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(315, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "até"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(133, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Período Vencimento:"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataIni.Location = New System.Drawing.Point(190, 66)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataIni.TabIndex = 47
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(83, 14)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(15, 16)
        Me.Label40.TabIndex = 46
        Me.Label40.Text = "?"
        '
        'BtConsulta
        '
        Me.BtConsulta.Image = My.Resources.Resources.pesquisa
        Me.BtConsulta.Location = New System.Drawing.Point(681, 34)
        Me.BtConsulta.Name = "BtConsulta"
        Me.BtConsulta.Size = New System.Drawing.Size(45, 36)
        Me.BtConsulta.TabIndex = 3
        Me.BtConsulta.UseVisualStyleBackColor = True
        '
        'CmbCadFiscal
        '
        Me.CmbCadFiscal.DropDownHeight = 200
        Me.CmbCadFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCadFiscal.FormattingEnabled = True
        Me.CmbCadFiscal.IntegralHeight = False
        Me.CmbCadFiscal.Location = New System.Drawing.Point(164, 36)
        Me.CmbCadFiscal.Name = "CmbCadFiscal"
        Me.CmbCadFiscal.Size = New System.Drawing.Size(508, 24)
        Me.CmbCadFiscal.TabIndex = 2
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(9, 36)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.TxtCpfCnpj.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 16)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "CPF/CNPJ"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(16, 121)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(738, 269)
        Me.DataGridView1.TabIndex = 148
        '
        'FrmNotaEletronica_ConsBoleto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 471)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaEletronica_ConsBoleto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta Faturas"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameDetalhe.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents BtImprimir As System.Windows.Forms.Button
    Friend WithEvents BtDetalhar As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDataFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents BtConsulta As System.Windows.Forms.Button
    Friend WithEvents CmbCadFiscal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCpfCnpj As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents FrameDetalhe As System.Windows.Forms.Panel
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
End Class
