<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_Senha_Prestador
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
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.BtGerar = New System.Windows.Forms.Button()
        Me.TxtRepeteSenha = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtSenha = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbCadFiscal = New System.Windows.Forms.ComboBox()
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FrameConfirma.SuspendLayout()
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
        Me.FrameConfirma.Controls.Add(Me.BtGerar)
        Me.FrameConfirma.Controls.Add(Me.TxtRepeteSenha)
        Me.FrameConfirma.Controls.Add(Me.Label2)
        Me.FrameConfirma.Controls.Add(Me.TxtSenha)
        Me.FrameConfirma.Controls.Add(Me.Label1)
        Me.FrameConfirma.Controls.Add(Me.CmbCadFiscal)
        Me.FrameConfirma.Controls.Add(Me.TxtCpfCnpj)
        Me.FrameConfirma.Controls.Add(Me.Label9)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = BlueActivity.Controls.Corner.BottomRight
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.password
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(4, 4)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(595, 200)
        Me.FrameConfirma.TabIndex = 147
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'BtGerar
        '
        Me.BtGerar.Image = My.Resources.Resources.incluir_off3
        Me.BtGerar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGerar.Location = New System.Drawing.Point(203, 143)
        Me.BtGerar.Name = "BtGerar"
        Me.BtGerar.Size = New System.Drawing.Size(188, 31)
        Me.BtGerar.TabIndex = 4
        Me.BtGerar.Text = "Confirma Geração"
        Me.BtGerar.UseVisualStyleBackColor = True
        '
        'TxtRepeteSenha
        '
        Me.TxtRepeteSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRepeteSenha.Location = New System.Drawing.Point(305, 102)
        Me.TxtRepeteSenha.Name = "TxtRepeteSenha"
        Me.TxtRepeteSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtRepeteSenha.Size = New System.Drawing.Size(195, 24)
        Me.TxtRepeteSenha.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(325, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 16)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Confirmação de Senha"
        '
        'TxtSenha
        '
        Me.TxtSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSenha.Location = New System.Drawing.Point(94, 102)
        Me.TxtSenha.Name = "TxtSenha"
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Size = New System.Drawing.Size(195, 24)
        Me.TxtSenha.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(91, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 16)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Senha de Acesso ao WEBSITE"
        '
        'CmbCadFiscal
        '
        Me.CmbCadFiscal.DropDownHeight = 200
        Me.CmbCadFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCadFiscal.FormattingEnabled = True
        Me.CmbCadFiscal.IntegralHeight = False
        Me.CmbCadFiscal.Location = New System.Drawing.Point(174, 38)
        Me.CmbCadFiscal.Name = "CmbCadFiscal"
        Me.CmbCadFiscal.Size = New System.Drawing.Size(398, 24)
        Me.CmbCadFiscal.TabIndex = 1
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(19, 38)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(149, 24)
        Me.TxtCpfCnpj.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(73, 16)
        Me.Label9.TabIndex = 37
        Me.Label9.Text = "CPF/CNPJ"
        '
        'FrmNotaEletronica_Senha_Prestador
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 210)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaEletronica_Senha_Prestador"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "NOTA ELETRÔNICA - Geração de Senha Prestadores e Tomadores"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents CmbCadFiscal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtCpfCnpj As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtRepeteSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtGerar As System.Windows.Forms.Button
End Class
