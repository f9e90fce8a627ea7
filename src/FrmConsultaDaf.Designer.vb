<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaDaf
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
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.TxtDataFinal = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtDataInicial = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PainelSimulacao.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.PainelSimulacao.Corners = CType((BlueActivity.Controls.Corner.TopRight Or BlueActivity.Controls.Corner.BottomLeft), BlueActivity.Controls.Corner)
        Me.PainelSimulacao.Gradient = True
        Me.PainelSimulacao.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PainelSimulacao.GradientOffset = 1.0!
        Me.PainelSimulacao.GradientSize = New System.Drawing.Size(0, 0)
        Me.PainelSimulacao.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.PainelSimulacao.Grayscale = False
        Me.PainelSimulacao.Image = My.Resources.consulta_debitos
        Me.PainelSimulacao.ImageAlpha = 85
        Me.PainelSimulacao.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.PainelSimulacao.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(3, 3)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(672, 369)
        Me.PainelSimulacao.TabIndex = 150
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.PainelSimulacao
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.PainelSimulacao
        '
        'TxtDataFinal
        '
        Me.TxtDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFinal.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFinal.Location = New System.Drawing.Point(412, 20)
        Me.TxtDataFinal.Name = "TxtDataFinal"
        Me.TxtDataFinal.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFinal.TabIndex = 39
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(390, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(16, 16)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "a"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(236, 16)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "Importações efetuadas no período de:"
        '
        'TxtDataInicial
        '
        Me.TxtDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataInicial.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataInicial.Location = New System.Drawing.Point(267, 20)
        Me.TxtDataInicial.Name = "TxtDataInicial"
        Me.TxtDataInicial.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataInicial.TabIndex = 36
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.pesquisa2
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(563, 15)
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
        Me.DtGrid.Location = New System.Drawing.Point(18, 54)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(625, 292)
        Me.DtGrid.TabIndex = 34
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.ico_imprimir
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(548, 378)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(127, 31)
        Me.Button2.TabIndex = 151
        Me.Button2.Text = "Imprimir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'FrmConsultaDaf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(679, 412)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsultaDaf"
        Me.Text = "CONSULTA - Importação de DAF"
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PainelSimulacao As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents TxtDataFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtDataInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
