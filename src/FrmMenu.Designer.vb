<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMenu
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
        Me.LblContribuinte = New System.Windows.Forms.Label()
        Me.PicContribuinte = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.PicGuia = New System.Windows.Forms.PictureBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PicDebitos = New System.Windows.Forms.PictureBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PicDam = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PicGuias = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PicEstrada = New System.Windows.Forms.PictureBox()
        Me.PicIptu = New System.Windows.Forms.PictureBox()
        Me.PicFiscal = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PicAgua = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.FrameConfirma.SuspendLayout()
        CType(Me.PicContribuinte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicGuia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicDebitos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicDam, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicGuias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicEstrada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicIptu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicAgua, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 200
        Me.ColorWithAlpha1.Color = System.Drawing.Color.LightGray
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
        Me.FrameConfirma.Controls.Add(Me.LblContribuinte)
        Me.FrameConfirma.Controls.Add(Me.PicContribuinte)
        Me.FrameConfirma.Controls.Add(Me.Label11)
        Me.FrameConfirma.Controls.Add(Me.PicGuia)
        Me.FrameConfirma.Controls.Add(Me.Label10)
        Me.FrameConfirma.Controls.Add(Me.PicDebitos)
        Me.FrameConfirma.Controls.Add(Me.Label9)
        Me.FrameConfirma.Controls.Add(Me.PicDam)
        Me.FrameConfirma.Controls.Add(Me.Label8)
        Me.FrameConfirma.Controls.Add(Me.Label7)
        Me.FrameConfirma.Controls.Add(Me.Label6)
        Me.FrameConfirma.Controls.Add(Me.PicGuias)
        Me.FrameConfirma.Controls.Add(Me.Label5)
        Me.FrameConfirma.Controls.Add(Me.Label4)
        Me.FrameConfirma.Controls.Add(Me.Label3)
        Me.FrameConfirma.Controls.Add(Me.Label2)
        Me.FrameConfirma.Controls.Add(Me.PicEstrada)
        Me.FrameConfirma.Controls.Add(Me.PicIptu)
        Me.FrameConfirma.Controls.Add(Me.PicFiscal)
        Me.FrameConfirma.Controls.Add(Me.Label1)
        Me.FrameConfirma.Controls.Add(Me.PicAgua)
        Me.FrameConfirma.Controls.Add(Me.Button1)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.ico_exclamacao
        Me.FrameConfirma.ImageAlpha = 85
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-2, 1)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(525, 358)
        Me.FrameConfirma.TabIndex = 146
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'LblContribuinte
        '
        Me.LblContribuinte.AutoSize = True
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(36, 287)
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(93, 16)
        Me.LblContribuinte.TabIndex = 21
        Me.LblContribuinte.Text = "Contribuinte(s)"
        '
        'PicContribuinte
        '
        Me.PicContribuinte.Image = My.Resources.Resources.cadastro
        Me.PicContribuinte.Location = New System.Drawing.Point(56, 222)
        Me.PicContribuinte.Name = "PicContribuinte"
        Me.PicContribuinte.Size = New System.Drawing.Size(48, 51)
        Me.PicContribuinte.TabIndex = 20
        Me.PicContribuinte.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(303, 287)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(99, 16)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Emissão Guias"
        '
        'PicGuia
        '
        Me.PicGuia.Image = My.Resources.Resources.guias
        Me.PicGuia.Location = New System.Drawing.Point(325, 222)
        Me.PicGuia.Name = "PicGuia"
        Me.PicGuia.Size = New System.Drawing.Size(48, 51)
        Me.PicGuia.TabIndex = 18
        Me.PicGuia.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(169, 287)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 16)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Consulta Débitos"
        '
        'PicDebitos
        '
        Me.PicDebitos.Image = My.Resources.Resources.consulta_debitos
        Me.PicDebitos.Location = New System.Drawing.Point(196, 222)
        Me.PicDebitos.Name = "PicDebitos"
        Me.PicDebitos.Size = New System.Drawing.Size(48, 51)
        Me.PicDebitos.TabIndex = 16
        Me.PicDebitos.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(408, 287)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(94, 16)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Emissão DAM"
        '
        'PicDam
        '
        Me.PicDam.Image = My.Resources.Resources.guias
        Me.PicDam.Location = New System.Drawing.Point(430, 222)
        Me.PicDam.Name = "PicDam"
        Me.PicDam.Size = New System.Drawing.Size(48, 51)
        Me.PicDam.TabIndex = 14
        Me.PicDam.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(423, 145)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Diversas"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial Black", 36.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(140, 153)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(237, 68)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "M E N U"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(406, 129)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 16)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Emissão Guias"
        '
        'PicGuias
        '
        Me.PicGuias.Image = My.Resources.Resources.guias
        Me.PicGuias.Location = New System.Drawing.Point(430, 64)
        Me.PicGuias.Name = "PicGuias"
        Me.PicGuias.Size = New System.Drawing.Size(48, 51)
        Me.PicGuias.TabIndex = 10
        Me.PicGuias.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(334, 128)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Rural"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(250, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Iptu"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(155, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Fiscal"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(59, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Água"
        '
        'PicEstrada
        '
        Me.PicEstrada.Image = My.Resources.Resources.estrada
        Me.PicEstrada.Location = New System.Drawing.Point(322, 54)
        Me.PicEstrada.Name = "PicEstrada"
        Me.PicEstrada.Size = New System.Drawing.Size(66, 70)
        Me.PicEstrada.TabIndex = 5
        Me.PicEstrada.TabStop = False
        '
        'PicIptu
        '
        Me.PicIptu.Image = My.Resources.Resources.iptu
        Me.PicIptu.Location = New System.Drawing.Point(238, 64)
        Me.PicIptu.Name = "PicIptu"
        Me.PicIptu.Size = New System.Drawing.Size(48, 51)
        Me.PicIptu.TabIndex = 4
        Me.PicIptu.TabStop = False
        '
        'PicFiscal
        '
        Me.PicFiscal.Image = My.Resources.Resources.empresa
        Me.PicFiscal.Location = New System.Drawing.Point(152, 63)
        Me.PicFiscal.Name = "PicFiscal"
        Me.PicFiscal.Size = New System.Drawing.Size(48, 51)
        Me.PicFiscal.TabIndex = 3
        Me.PicFiscal.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Acesso Rápido"
        '
        'PicAgua
        '
        Me.PicAgua.Image = My.Resources.Resources.agua_gd
        Me.PicAgua.Location = New System.Drawing.Point(46, 56)
        Me.PicAgua.Name = "PicAgua"
        Me.PicAgua.Size = New System.Drawing.Size(64, 63)
        Me.PicAgua.TabIndex = 1
        Me.PicAgua.TabStop = False
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.cancelar
        Me.Button1.Location = New System.Drawing.Point(493, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(29, 27)
        Me.Button1.TabIndex = 0
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(523, 358)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmMenu"
        Me.Text = "Acesso Rápido"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        CType(Me.PicContribuinte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicGuia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicDebitos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicDam, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicGuias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicEstrada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicIptu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicAgua, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PicAgua As System.Windows.Forms.PictureBox
    Friend WithEvents PicFiscal As System.Windows.Forms.PictureBox
    Friend WithEvents PicIptu As System.Windows.Forms.PictureBox
    Friend WithEvents PicEstrada As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PicGuias As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PicDam As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PicDebitos As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PicGuia As System.Windows.Forms.PictureBox
    Friend WithEvents LblContribuinte As System.Windows.Forms.Label
    Friend WithEvents PicContribuinte As System.Windows.Forms.PictureBox
End Class
