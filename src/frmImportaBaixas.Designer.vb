<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportaBaixas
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
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ChSobrescrever = New System.Windows.Forms.CheckBox()
        Me.ChValidar = New System.Windows.Forms.CheckBox()
        Me.TxtDebitoAutomatico = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtDeletar = New System.Windows.Forms.Button()
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.TxtArquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.ChMovimento = New System.Windows.Forms.CheckBox()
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
        Me.PainelSimulacao.Controls.Add(Me.ChMovimento)
        Me.PainelSimulacao.Controls.Add(Me.ChSobrescrever)
        Me.PainelSimulacao.Controls.Add(Me.ChValidar)
        Me.PainelSimulacao.Controls.Add(Me.TxtDebitoAutomatico)
        Me.PainelSimulacao.Controls.Add(Me.Button1)
        Me.PainelSimulacao.Controls.Add(Me.BtDeletar)
        Me.PainelSimulacao.Controls.Add(Me.CmbArrecadacao)
        Me.PainelSimulacao.Controls.Add(Me.BtLocalizar)
        Me.PainelSimulacao.Controls.Add(Me.TxtArquivo)
        Me.PainelSimulacao.Controls.Add(Me.Label1)
        Me.PainelSimulacao.Controls.Add(Me.Label3)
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
        Me.PainelSimulacao.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(2, 12)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(594, 195)
        Me.PainelSimulacao.TabIndex = 149
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.PainelSimulacao
        '
        'ChSobrescrever
        '
        Me.ChSobrescrever.AutoSize = True
        Me.ChSobrescrever.Location = New System.Drawing.Point(452, 44)
        Me.ChSobrescrever.Name = "ChSobrescrever"
        Me.ChSobrescrever.Size = New System.Drawing.Size(89, 17)
        Me.ChSobrescrever.TabIndex = 65
        Me.ChSobrescrever.Text = "Sobrescrever"
        Me.ChSobrescrever.UseVisualStyleBackColor = True
        '
        'ChValidar
        '
        Me.ChValidar.AutoSize = True
        Me.ChValidar.Location = New System.Drawing.Point(452, 20)
        Me.ChValidar.Name = "ChValidar"
        Me.ChValidar.Size = New System.Drawing.Size(115, 17)
        Me.ChValidar.TabIndex = 64
        Me.ChValidar.Text = "Não Validar Banco"
        Me.ChValidar.UseVisualStyleBackColor = True
        '
        'TxtDebitoAutomatico
        '
        Me.TxtDebitoAutomatico.Location = New System.Drawing.Point(19, 147)
        Me.TxtDebitoAutomatico.Name = "TxtDebitoAutomatico"
        Me.TxtDebitoAutomatico.Size = New System.Drawing.Size(34, 20)
        Me.TxtDebitoAutomatico.TabIndex = 63
        Me.TxtDebitoAutomatico.Visible = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.limpar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.Button1.Location = New System.Drawing.Point(298, 141)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(148, 30)
        Me.Button1.TabIndex = 62
        Me.Button1.Text = "Limpar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtDeletar
        '
        Me.BtDeletar.Image = My.Resources.Resources.icon_primary_confirma1
        Me.BtDeletar.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.BtDeletar.Location = New System.Drawing.Point(144, 141)
        Me.BtDeletar.Name = "BtDeletar"
        Me.BtDeletar.Size = New System.Drawing.Size(148, 30)
        Me.BtDeletar.TabIndex = 2
        Me.BtDeletar.Text = "Importar Baixa(s)"
        Me.BtDeletar.UseVisualStyleBackColor = True
        '
        'CmbArrecadacao
        '
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(19, 38)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(422, 24)
        Me.CmbArrecadacao.TabIndex = 0
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Image = My.Resources.Resources.open_file
        Me.BtLocalizar.Location = New System.Drawing.Point(524, 86)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(38, 40)
        Me.BtLocalizar.TabIndex = 1
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'TxtArquivo
        '
        Me.TxtArquivo.Enabled = False
        Me.TxtArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtArquivo.Location = New System.Drawing.Point(19, 93)
        Me.TxtArquivo.Name = "TxtArquivo"
        Me.TxtArquivo.Size = New System.Drawing.Size(490, 24)
        Me.TxtArquivo.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 16)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Local do Arquivo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 16)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Tipo de Arrecadação"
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
        'ChMovimento
        '
        Me.ChMovimento.AutoSize = True
        Me.ChMovimento.Location = New System.Drawing.Point(452, 66)
        Me.ChMovimento.Name = "ChMovimento"
        Me.ChMovimento.Size = New System.Drawing.Size(114, 17)
        Me.ChMovimento.TabIndex = 66
        Me.ChMovimento.Text = "Ignorar Movimento"
        Me.ChMovimento.UseVisualStyleBackColor = True
        '
        'FrmImportaBaixas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(599, 218)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmImportaBaixas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BAIXA - Importação de Arquivos"
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PainelSimulacao As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents TxtArquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents CmbArrecadacao As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtDeletar As System.Windows.Forms.Button
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents TxtDebitoAutomatico As System.Windows.Forms.TextBox
    Friend WithEvents ChValidar As System.Windows.Forms.CheckBox
    Friend WithEvents ChSobrescrever As System.Windows.Forms.CheckBox
    Friend WithEvents ChMovimento As System.Windows.Forms.CheckBox
End Class
