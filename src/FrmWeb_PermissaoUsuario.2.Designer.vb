<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWeb_PermissaoUsuario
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
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.AlphaGradientPanel1 = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ImgErrorNota = New System.Windows.Forms.PictureBox()
        Me.ChkEscrituracaoBancaria = New System.Windows.Forms.CheckBox()
        Me.ChkEscrituracao = New System.Windows.Forms.CheckBox()
        Me.ImgErrorEscrFin = New System.Windows.Forms.PictureBox()
        Me.ImgErrorITBI = New System.Windows.Forms.PictureBox()
        Me.ImgErrorEscr = New System.Windows.Forms.PictureBox()
        Me.ChkNotaFiscal = New System.Windows.Forms.CheckBox()
        Me.ChkITBI = New System.Windows.Forms.CheckBox()
        Me.ImgCheckNota = New System.Windows.Forms.PictureBox()
        Me.ImgCheckEscrFin = New System.Windows.Forms.PictureBox()
        Me.ImgCheckEscr = New System.Windows.Forms.PictureBox()
        Me.ImgCheckITBI = New System.Windows.Forms.PictureBox()
        Me.AlphaGradientPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.ImgErrorNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgErrorEscrFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgErrorITBI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgErrorEscr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckEscrFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckEscr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImgCheckITBI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.AlphaGradientPanel1
        '
        'AlphaGradientPanel1
        '
        Me.AlphaGradientPanel1.BackColor = System.Drawing.Color.Transparent
        Me.AlphaGradientPanel1.Border = True
        Me.AlphaGradientPanel1.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.AlphaGradientPanel1.Colors.Add(Me.ColorWithAlpha1)
        Me.AlphaGradientPanel1.Colors.Add(Me.ColorWithAlpha2)
        Me.AlphaGradientPanel1.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.AlphaGradientPanel1.Controls.Add(Me.CmbContribuinte)
        Me.AlphaGradientPanel1.Controls.Add(Me.TxtContribuinte)
        Me.AlphaGradientPanel1.Controls.Add(Me.Label9)
        Me.AlphaGradientPanel1.Controls.Add(Me.btnSalvar)
        Me.AlphaGradientPanel1.Controls.Add(Me.Panel2)
        Me.AlphaGradientPanel1.CornerRadius = 20
        Me.AlphaGradientPanel1.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.AlphaGradientPanel1.Gradient = True
        Me.AlphaGradientPanel1.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.AlphaGradientPanel1.GradientOffset = 1.0!
        Me.AlphaGradientPanel1.GradientSize = New System.Drawing.Size(0, 0)
        Me.AlphaGradientPanel1.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.AlphaGradientPanel1.Grayscale = False
        Me.AlphaGradientPanel1.Image = My.Resources.Resources.servidor
        Me.AlphaGradientPanel1.ImageAlpha = 80
        Me.AlphaGradientPanel1.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.AlphaGradientPanel1.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.AlphaGradientPanel1.ImageSize = New System.Drawing.Size(48, 48)
        Me.AlphaGradientPanel1.Location = New System.Drawing.Point(0, 2)
        Me.AlphaGradientPanel1.Name = "AlphaGradientPanel1"
        Me.AlphaGradientPanel1.Rounded = True
        Me.AlphaGradientPanel1.Size = New System.Drawing.Size(521, 207)
        Me.AlphaGradientPanel1.TabIndex = 19
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.AlphaGradientPanel1
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(144, 38)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(356, 24)
        Me.CmbContribuinte.TabIndex = 85
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(20, 38)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(118, 24)
        Me.TxtContribuinte.TabIndex = 84
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(17, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Contribuinte"
        '
        'btnSalvar
        '
        Me.btnSalvar.BackColor = System.Drawing.Color.MidnightBlue
        Me.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSalvar.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSalvar.ForeColor = System.Drawing.Color.White
        Me.btnSalvar.Location = New System.Drawing.Point(225, 155)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(75, 28)
        Me.btnSalvar.TabIndex = 19
        Me.btnSalvar.Text = "Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ImgErrorNota)
        Me.Panel2.Controls.Add(Me.ChkEscrituracaoBancaria)
        Me.Panel2.Controls.Add(Me.ChkEscrituracao)
        Me.Panel2.Controls.Add(Me.ImgErrorEscrFin)
        Me.Panel2.Controls.Add(Me.ImgErrorITBI)
        Me.Panel2.Controls.Add(Me.ImgErrorEscr)
        Me.Panel2.Controls.Add(Me.ChkNotaFiscal)
        Me.Panel2.Controls.Add(Me.ChkITBI)
        Me.Panel2.Controls.Add(Me.ImgCheckNota)
        Me.Panel2.Controls.Add(Me.ImgCheckEscrFin)
        Me.Panel2.Controls.Add(Me.ImgCheckEscr)
        Me.Panel2.Controls.Add(Me.ImgCheckITBI)
        Me.Panel2.Location = New System.Drawing.Point(20, 71)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(480, 74)
        Me.Panel2.TabIndex = 83
        '
        'ImgErrorNota
        '
        Me.ImgErrorNota.Image = My.Resources.Resources._error
        Me.ImgErrorNota.Location = New System.Drawing.Point(335, 6)
        Me.ImgErrorNota.Name = "ImgErrorNota"
        Me.ImgErrorNota.Size = New System.Drawing.Size(79, 33)
        Me.ImgErrorNota.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorNota.TabIndex = 27
        Me.ImgErrorNota.TabStop = False
        '
        'ChkEscrituracaoBancaria
        '
        Me.ChkEscrituracaoBancaria.AutoSize = True
        Me.ChkEscrituracaoBancaria.Location = New System.Drawing.Point(241, 41)
        Me.ChkEscrituracaoBancaria.Name = "ChkEscrituracaoBancaria"
        Me.ChkEscrituracaoBancaria.Size = New System.Drawing.Size(88, 30)
        Me.ChkEscrituracaoBancaria.TabIndex = 22
        Me.ChkEscrituracaoBancaria.Text = "Escrituração " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Bancária"
        Me.ChkEscrituracaoBancaria.UseVisualStyleBackColor = True
        '
        'ChkEscrituracao
        '
        Me.ChkEscrituracao.AutoSize = True
        Me.ChkEscrituracao.Location = New System.Drawing.Point(150, 48)
        Me.ChkEscrituracao.Name = "ChkEscrituracao"
        Me.ChkEscrituracao.Size = New System.Drawing.Size(85, 17)
        Me.ChkEscrituracao.TabIndex = 21
        Me.ChkEscrituracao.Text = "Escrituração"
        Me.ChkEscrituracao.UseVisualStyleBackColor = True
        '
        'ImgErrorEscrFin
        '
        Me.ImgErrorEscrFin.Image = My.Resources.Resources._error
        Me.ImgErrorEscrFin.Location = New System.Drawing.Point(241, 6)
        Me.ImgErrorEscrFin.Name = "ImgErrorEscrFin"
        Me.ImgErrorEscrFin.Size = New System.Drawing.Size(88, 33)
        Me.ImgErrorEscrFin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorEscrFin.TabIndex = 26
        Me.ImgErrorEscrFin.TabStop = False
        '
        'ImgErrorITBI
        '
        Me.ImgErrorITBI.Image = My.Resources.Resources._error
        Me.ImgErrorITBI.Location = New System.Drawing.Point(71, 6)
        Me.ImgErrorITBI.Name = "ImgErrorITBI"
        Me.ImgErrorITBI.Size = New System.Drawing.Size(46, 33)
        Me.ImgErrorITBI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorITBI.TabIndex = 24
        Me.ImgErrorITBI.TabStop = False
        '
        'ImgErrorEscr
        '
        Me.ImgErrorEscr.Image = My.Resources.Resources._error
        Me.ImgErrorEscr.Location = New System.Drawing.Point(150, 6)
        Me.ImgErrorEscr.Name = "ImgErrorEscr"
        Me.ImgErrorEscr.Size = New System.Drawing.Size(85, 33)
        Me.ImgErrorEscr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgErrorEscr.TabIndex = 25
        Me.ImgErrorEscr.TabStop = False
        '
        'ChkNotaFiscal
        '
        Me.ChkNotaFiscal.AutoSize = True
        Me.ChkNotaFiscal.Location = New System.Drawing.Point(335, 48)
        Me.ChkNotaFiscal.Name = "ChkNotaFiscal"
        Me.ChkNotaFiscal.Size = New System.Drawing.Size(79, 17)
        Me.ChkNotaFiscal.TabIndex = 23
        Me.ChkNotaFiscal.Text = "Nota Fiscal"
        Me.ChkNotaFiscal.UseVisualStyleBackColor = True
        '
        'ChkITBI
        '
        Me.ChkITBI.AutoSize = True
        Me.ChkITBI.Location = New System.Drawing.Point(71, 48)
        Me.ChkITBI.Name = "ChkITBI"
        Me.ChkITBI.Size = New System.Drawing.Size(46, 17)
        Me.ChkITBI.TabIndex = 20
        Me.ChkITBI.Text = "ITBI"
        Me.ChkITBI.UseVisualStyleBackColor = True
        '
        'ImgCheckNota
        '
        Me.ImgCheckNota.Image = My.Resources.Resources.check
        Me.ImgCheckNota.Location = New System.Drawing.Point(335, 6)
        Me.ImgCheckNota.Name = "ImgCheckNota"
        Me.ImgCheckNota.Size = New System.Drawing.Size(79, 33)
        Me.ImgCheckNota.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckNota.TabIndex = 3
        Me.ImgCheckNota.TabStop = False
        '
        'ImgCheckEscrFin
        '
        Me.ImgCheckEscrFin.Image = My.Resources.Resources.check
        Me.ImgCheckEscrFin.Location = New System.Drawing.Point(241, 6)
        Me.ImgCheckEscrFin.Name = "ImgCheckEscrFin"
        Me.ImgCheckEscrFin.Size = New System.Drawing.Size(88, 33)
        Me.ImgCheckEscrFin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckEscrFin.TabIndex = 2
        Me.ImgCheckEscrFin.TabStop = False
        '
        'ImgCheckEscr
        '
        Me.ImgCheckEscr.Image = My.Resources.Resources.check
        Me.ImgCheckEscr.Location = New System.Drawing.Point(150, 6)
        Me.ImgCheckEscr.Name = "ImgCheckEscr"
        Me.ImgCheckEscr.Size = New System.Drawing.Size(85, 33)
        Me.ImgCheckEscr.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckEscr.TabIndex = 1
        Me.ImgCheckEscr.TabStop = False
        '
        'ImgCheckITBI
        '
        Me.ImgCheckITBI.Image = My.Resources.Resources.check
        Me.ImgCheckITBI.Location = New System.Drawing.Point(71, 6)
        Me.ImgCheckITBI.Name = "ImgCheckITBI"
        Me.ImgCheckITBI.Size = New System.Drawing.Size(46, 33)
        Me.ImgCheckITBI.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgCheckITBI.TabIndex = 0
        Me.ImgCheckITBI.TabStop = False
        '
        'FrmWeb_PermissaoUsuario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(521, 221)
        Me.Controls.Add(Me.AlphaGradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "FrmWeb_PermissaoUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Web:  Permissão para Usuários cadastrados"
        Me.AlphaGradientPanel1.ResumeLayout(False)
        Me.AlphaGradientPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.ImgErrorNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgErrorEscrFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgErrorITBI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgErrorEscr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckEscrFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckEscr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImgCheckITBI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
