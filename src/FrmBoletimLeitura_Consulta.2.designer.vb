<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBoletimLeitura_Consulta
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.TxtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RaPaisagem = New System.Windows.Forms.RadioButton()
        Me.RaRetrato = New System.Windows.Forms.RadioButton()
        Me.ChSimplificado = New System.Windows.Forms.CheckBox()
        Me.PainelSimulacao.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.PainelSimulacao
        '
        'PainelSimulacao
        '
        Me.PainelSimulacao.BackColor = System.Drawing.Color.Transparent
        Me.PainelSimulacao.Border = True
        Me.PainelSimulacao.BorderColor = System.Drawing.Color.Black
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha1)
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha2)
        Me.PainelSimulacao.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.PainelSimulacao.Controls.Add(Me.TxtDataFinal)
        Me.PainelSimulacao.Controls.Add(Me.Label17)
        Me.PainelSimulacao.Controls.Add(Me.Label16)
        Me.PainelSimulacao.Controls.Add(Me.TxtDataInicial)
        Me.PainelSimulacao.Controls.Add(Me.Button1)
        Me.PainelSimulacao.Controls.Add(Me.DtGrid)
        Me.PainelSimulacao.CornerRadius = 20
        Me.PainelSimulacao.Corners = BlueActivity.Controls.Corner.TopRight
        Me.PainelSimulacao.Gradient = True
        Me.PainelSimulacao.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PainelSimulacao.GradientOffset = 1.0!
        Me.PainelSimulacao.GradientSize = New System.Drawing.Size(0, 0)
        Me.PainelSimulacao.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.PainelSimulacao.Grayscale = False
        Me.PainelSimulacao.Image = My.Resources.Resources.consulta_debitos
        Me.PainelSimulacao.ImageAlpha = 85
        Me.PainelSimulacao.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.PainelSimulacao.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(2, 2)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(672, 369)
        Me.PainelSimulacao.TabIndex = 152
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.PainelSimulacao
        '
        'TxtDataFinal
        '
        Me.TxtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFinal.Location = New System.Drawing.Point(418, 26)
        Me.TxtDataFinal.Name = "TxtDataFinal"
        Me.TxtDataFinal.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFinal.TabIndex = 39
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(396, 30)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 16)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "a"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(27, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(190, 16)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Boletim gerado no período de:"
        '
        'TxtDataInicial
        '
        Me.TxtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataInicial.Location = New System.Drawing.Point(273, 26)
        Me.TxtDataInicial.Name = "TxtDataInicial"
        Me.TxtDataInicial.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataInicial.TabIndex = 36
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa2
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(569, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(79, 33)
        Me.Button1.TabIndex = 35
        Me.Button1.Text = "Consultar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(23, 63)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(625, 271)
        Me.DtGrid.TabIndex = 34
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.android_ico
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(412, 377)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(127, 31)
        Me.Button3.TabIndex = 154
        Me.Button3.Text = "Exportar/Android"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.ico_imprimir
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(546, 377)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(127, 31)
        Me.Button2.TabIndex = 153
        Me.Button2.Text = "Imprimir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RaPaisagem)
        Me.GroupBox1.Controls.Add(Me.RaRetrato)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 373)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 35)
        Me.GroupBox1.TabIndex = 155
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Posição"
        '
        'RaPaisagem
        '
        Me.RaPaisagem.AutoSize = True
        Me.RaPaisagem.Checked = True
        Me.RaPaisagem.Location = New System.Drawing.Point(120, 12)
        Me.RaPaisagem.Name = "RaPaisagem"
        Me.RaPaisagem.Size = New System.Drawing.Size(71, 17)
        Me.RaPaisagem.TabIndex = 1
        Me.RaPaisagem.TabStop = True
        Me.RaPaisagem.Text = "Paisagem"
        Me.RaPaisagem.UseVisualStyleBackColor = True
        '
        'RaRetrato
        '
        Me.RaRetrato.AutoSize = True
        Me.RaRetrato.Location = New System.Drawing.Point(20, 12)
        Me.RaRetrato.Name = "RaRetrato"
        Me.RaRetrato.Size = New System.Drawing.Size(60, 17)
        Me.RaRetrato.TabIndex = 0
        Me.RaRetrato.Text = "Retrato"
        Me.RaRetrato.UseVisualStyleBackColor = True
        '
        'ChSimplificado
        '
        Me.ChSimplificado.AutoSize = True
        Me.ChSimplificado.Location = New System.Drawing.Point(248, 387)
        Me.ChSimplificado.Name = "ChSimplificado"
        Me.ChSimplificado.Size = New System.Drawing.Size(82, 17)
        Me.ChSimplificado.TabIndex = 156
        Me.ChSimplificado.Text = "Simplificado"
        Me.ChSimplificado.UseVisualStyleBackColor = True
        '
        'FrmBoletimLeitura_Consulta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(678, 412)
        Me.Controls.Add(Me.ChSimplificado)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBoletimLeitura_Consulta"
        Me.Text = "Boletim de Leitura - Consulta"
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
