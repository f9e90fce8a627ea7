<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaDAM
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GrupoPagamento = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtPagamentoFin = New System.Windows.Forms.TextBox
        Me.TxtPagamentoIni = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.TxtDivida = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rapagas = New System.Windows.Forms.RadioButton
        Me.ranaopagas = New System.Windows.Forms.RadioButton
        Me.ratodas = New System.Windows.Forms.RadioButton
        Me.TxtDataFin = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtDataIni = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtDam = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox
        Me.TxtContribuinte = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GrDetalhamento = New System.Windows.Forms.GroupBox
        Me.lbldescricao = New System.Windows.Forms.Label
        Me.DtGrid1 = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.DtGrid = New System.Windows.Forms.DataGridView
        Me.Button4 = New System.Windows.Forms.Button
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha
        Me.Button2 = New System.Windows.Forms.Button
        Me.ChDesconto = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GrupoPagamento.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GrDetalhamento.SuspendLayout()
        CType(Me.DtGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameConfirma.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChDesconto)
        Me.GroupBox1.Controls.Add(Me.GrupoPagamento)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtDam)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.CmbContribuinte)
        Me.GroupBox1.Controls.Add(Me.TxtContribuinte)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(776, 132)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GrupoPagamento
        '
        Me.GrupoPagamento.Controls.Add(Me.Label5)
        Me.GrupoPagamento.Controls.Add(Me.TxtPagamentoFin)
        Me.GrupoPagamento.Controls.Add(Me.TxtPagamentoIni)
        Me.GrupoPagamento.Location = New System.Drawing.Point(495, 59)
        Me.GrupoPagamento.Name = "GrupoPagamento"
        Me.GrupoPagamento.Size = New System.Drawing.Size(218, 45)
        Me.GrupoPagamento.TabIndex = 8
        Me.GrupoPagamento.TabStop = False
        Me.GrupoPagamento.Text = "Intervalo Pagamento"
        Me.GrupoPagamento.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(95, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 16)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "até"
        '
        'TxtPagamentoFin
        '
        Me.TxtPagamentoFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamentoFin.Location = New System.Drawing.Point(127, 15)
        Me.TxtPagamentoFin.MaxLength = 10
        Me.TxtPagamentoFin.Name = "TxtPagamentoFin"
        Me.TxtPagamentoFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtPagamentoFin.TabIndex = 2
        Me.TxtPagamentoFin.Text = "99/99/9999"
        '
        'TxtPagamentoIni
        '
        Me.TxtPagamentoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPagamentoIni.Location = New System.Drawing.Point(6, 15)
        Me.TxtPagamentoIni.MaxLength = 10
        Me.TxtPagamentoIni.Name = "TxtPagamentoIni"
        Me.TxtPagamentoIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtPagamentoIni.TabIndex = 1
        Me.TxtPagamentoIni.Text = "99/99/9999"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TxtDivida)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Location = New System.Drawing.Point(313, 59)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(179, 45)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Dívida Ativa"
        '
        'TxtDivida
        '
        Me.TxtDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDivida.Location = New System.Drawing.Point(86, 15)
        Me.TxtDivida.MaxLength = 10
        Me.TxtDivida.Name = "TxtDivida"
        Me.TxtDivida.Size = New System.Drawing.Size(85, 24)
        Me.TxtDivida.TabIndex = 1
        Me.TxtDivida.Text = "99/99/9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 16)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Data limite:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rapagas)
        Me.GroupBox3.Controls.Add(Me.ranaopagas)
        Me.GroupBox3.Controls.Add(Me.ratodas)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 59)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(300, 45)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Opções"
        '
        'rapagas
        '
        Me.rapagas.AutoSize = True
        Me.rapagas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rapagas.Location = New System.Drawing.Point(108, 17)
        Me.rapagas.Name = "rapagas"
        Me.rapagas.Size = New System.Drawing.Size(66, 20)
        Me.rapagas.TabIndex = 45
        Me.rapagas.Text = "Pagas"
        Me.rapagas.UseVisualStyleBackColor = True
        '
        'ranaopagas
        '
        Me.ranaopagas.AutoSize = True
        Me.ranaopagas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ranaopagas.Location = New System.Drawing.Point(189, 17)
        Me.ranaopagas.Name = "ranaopagas"
        Me.ranaopagas.Size = New System.Drawing.Size(94, 20)
        Me.ranaopagas.TabIndex = 46
        Me.ranaopagas.Text = "Não pagas"
        Me.ranaopagas.UseVisualStyleBackColor = True
        '
        'ratodas
        '
        Me.ratodas.AutoSize = True
        Me.ratodas.Checked = True
        Me.ratodas.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ratodas.Location = New System.Drawing.Point(25, 17)
        Me.ratodas.Name = "ratodas"
        Me.ratodas.Size = New System.Drawing.Size(66, 20)
        Me.ratodas.TabIndex = 44
        Me.ratodas.TabStop = True
        Me.ratodas.Text = "Todas"
        Me.ratodas.UseVisualStyleBackColor = True
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(221, 31)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataFin.TabIndex = 3
        Me.TxtDataFin.Text = "99/99/9999"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(188, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 16)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "até"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(97, 31)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataIni.TabIndex = 2
        Me.TxtDataIni.Text = "99/99/9999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(94, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Emitidas no período de"
        '
        'TxtDam
        '
        Me.TxtDam.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDam.Location = New System.Drawing.Point(8, 31)
        Me.TxtDam.MaxLength = 10
        Me.TxtDam.Name = "TxtDam"
        Me.TxtDam.Size = New System.Drawing.Size(83, 24)
        Me.TxtDam.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(5, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 16)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "N.º DAM"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(720, 57)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 38)
        Me.Button1.TabIndex = 9
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinte.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.Location = New System.Drawing.Point(394, 31)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(320, 24)
        Me.CmbContribuinte.TabIndex = 5
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(313, 31)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(75, 24)
        Me.TxtContribuinte.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(310, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "Contribuinte"
        '
        'GrDetalhamento
        '
        Me.GrDetalhamento.Controls.Add(Me.lbldescricao)
        Me.GrDetalhamento.Controls.Add(Me.DtGrid1)
        Me.GrDetalhamento.Location = New System.Drawing.Point(786, 10)
        Me.GrDetalhamento.Name = "GrDetalhamento"
        Me.GrDetalhamento.Size = New System.Drawing.Size(777, 351)
        Me.GrDetalhamento.TabIndex = 137
        Me.GrDetalhamento.TabStop = False
        Me.GrDetalhamento.Text = "Detalhamento"
        Me.GrDetalhamento.Visible = False
        '
        'lbldescricao
        '
        Me.lbldescricao.AutoSize = True
        Me.lbldescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldescricao.Location = New System.Drawing.Point(2, 23)
        Me.lbldescricao.Name = "lbldescricao"
        Me.lbldescricao.Size = New System.Drawing.Size(66, 24)
        Me.lbldescricao.TabIndex = 37
        Me.lbldescricao.Text = "Label4"
        '
        'DtGrid1
        '
        Me.DtGrid1.AllowUserToAddRows = False
        Me.DtGrid1.AllowUserToDeleteRows = False
        Me.DtGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid1.Location = New System.Drawing.Point(6, 57)
        Me.DtGrid1.Name = "DtGrid1"
        Me.DtGrid1.ReadOnly = True
        Me.DtGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid1.Size = New System.Drawing.Size(765, 284)
        Me.DtGrid1.TabIndex = 36
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DtGrid)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 142)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(777, 274)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(6, 13)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(765, 255)
        Me.DtGrid.TabIndex = 35
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.detalhar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(508, 422)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(119, 30)
        Me.Button4.TabIndex = 136
        Me.Button4.Text = "Detalhar DAM"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.Button2)
        Me.FrameConfirma.Controls.Add(Me.GrDetalhamento)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.GroupBox2)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = BlueActivity.Controls.Corner.All
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.pesquisar
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.RightBottom
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-7, -5)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(809, 469)
        Me.FrameConfirma.TabIndex = 148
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
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.ico_imprimir1
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(642, 422)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(119, 30)
        Me.Button2.TabIndex = 138
        Me.Button2.Text = "Imprimir Consulta"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ChDesconto
        '
        Me.ChDesconto.AutoSize = True
        Me.ChDesconto.Location = New System.Drawing.Point(6, 109)
        Me.ChDesconto.Name = "ChDesconto"
        Me.ChDesconto.Size = New System.Drawing.Size(140, 17)
        Me.ChDesconto.TabIndex = 44
        Me.ChDesconto.Text = "Somente com Desconto"
        Me.ChDesconto.UseVisualStyleBackColor = True
        '
        'FrmConsultaDAM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(802, 459)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsultaDAM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CONSULTA - Consulta DAM"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GrupoPagamento.ResumeLayout(False)
        Me.GrupoPagamento.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GrDetalhamento.ResumeLayout(False)
        Me.GrDetalhamento.PerformLayout()
        CType(Me.DtGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameConfirma.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtDam As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents GrDetalhamento As System.Windows.Forms.GroupBox
    Friend WithEvents DtGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents lbldescricao As System.Windows.Forms.Label
    Friend WithEvents ranaopagas As System.Windows.Forms.RadioButton
    Friend WithEvents rapagas As System.Windows.Forms.RadioButton
    Friend WithEvents ratodas As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GrupoPagamento As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtPagamentoFin As System.Windows.Forms.TextBox
    Friend WithEvents TxtPagamentoIni As System.Windows.Forms.TextBox
    Friend WithEvents ChDesconto As System.Windows.Forms.CheckBox
End Class
