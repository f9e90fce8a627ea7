<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportaDaf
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
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.CmbBanco = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.btnLimpar = New System.Windows.Forms.Button()
        Me.btnImportarDaf = New System.Windows.Forms.Button()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.TxtArquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.PainelSimulacao.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.PainelSimulacao
        '
        'PainelSimulacao
        '
        Me.PainelSimulacao.BackColor = System.Drawing.Color.Transparent
        Me.PainelSimulacao.Border = True
        Me.PainelSimulacao.BorderColor = System.Drawing.Color.Black
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha1)
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha2)
        Me.PainelSimulacao.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.PainelSimulacao.Controls.Add(Me.CmbBanco)
        Me.PainelSimulacao.Controls.Add(Me.Label2)
        Me.PainelSimulacao.Controls.Add(Me.Button1)
        Me.PainelSimulacao.Controls.Add(Me.btnLimpar)
        Me.PainelSimulacao.Controls.Add(Me.btnImportarDaf)
        Me.PainelSimulacao.Controls.Add(Me.BtLocalizar)
        Me.PainelSimulacao.Controls.Add(Me.TxtArquivo)
        Me.PainelSimulacao.Controls.Add(Me.Label1)
        Me.PainelSimulacao.CornerRadius = 20
        Me.PainelSimulacao.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.PainelSimulacao.Gradient = True
        Me.PainelSimulacao.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PainelSimulacao.GradientOffset = 1.0!
        Me.PainelSimulacao.GradientSize = New System.Drawing.Size(0, 0)
        Me.PainelSimulacao.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.PainelSimulacao.Grayscale = False
        Me.PainelSimulacao.Image = My.Resources.Resources.servidor
        Me.PainelSimulacao.ImageAlpha = 85
        Me.PainelSimulacao.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.PainelSimulacao.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(2, 12)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(594, 219)
        Me.PainelSimulacao.TabIndex = 0
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.PainelSimulacao
        '
        'CmbBanco
        '
        Me.CmbBanco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBanco.FormattingEnabled = True
        Me.CmbBanco.Location = New System.Drawing.Point(19, 111)
        Me.CmbBanco.Name = "CmbBanco"
        Me.CmbBanco.Size = New System.Drawing.Size(503, 24)
        Me.CmbBanco.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(269, 16)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Crédito Simples Nacional gerado no banco:"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.icon_primary_confirma1
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(229, 154)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(141, 40)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Validar \ Gerar Créditos"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btnLimpar
        '
        Me.btnLimpar.Image = My.Resources.Resources.limpar
        Me.btnLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnLimpar.Location = New System.Drawing.Point(377, 154)
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(141, 40)
        Me.btnLimpar.TabIndex = 5
        Me.btnLimpar.Text = "Limpar"
        Me.btnLimpar.UseVisualStyleBackColor = True
        '
        'btnImportarDaf
        '
        Me.btnImportarDaf.Image = My.Resources.Resources.download
        Me.btnImportarDaf.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnImportarDaf.Location = New System.Drawing.Point(82, 154)
        Me.btnImportarDaf.Name = "btnImportarDaf"
        Me.btnImportarDaf.Size = New System.Drawing.Size(141, 40)
        Me.btnImportarDaf.TabIndex = 3
        Me.btnImportarDaf.Text = "Importar Arquivo"
        Me.btnImportarDaf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImportarDaf.UseVisualStyleBackColor = True
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Image = My.Resources.Resources.open_file
        Me.BtLocalizar.Location = New System.Drawing.Point(534, 42)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(38, 38)
        Me.BtLocalizar.TabIndex = 1
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'TxtArquivo
        '
        Me.TxtArquivo.Enabled = False
        Me.TxtArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtArquivo.Location = New System.Drawing.Point(19, 49)
        Me.TxtArquivo.Name = "TxtArquivo"
        Me.TxtArquivo.Size = New System.Drawing.Size(503, 24)
        Me.TxtArquivo.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 16)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Local do Arquivo"
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(259, 72)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 150
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'FrmImportaDaf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(599, 234)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmImportaDaf"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BAIXA - Importação de Arquivos - Sistema: 7 Trib: 20"
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
