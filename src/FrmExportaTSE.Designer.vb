<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmExportaTSE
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
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RaPermissionarios = New System.Windows.Forms.RadioButton()
        Me.RaNotas = New System.Windows.Forms.RadioButton()
        Me.RaSegundo = New System.Windows.Forms.RadioButton()
        Me.RaPrimeiro = New System.Windows.Forms.RadioButton()
        Me.TxtDataFin = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.DateTimePicker()
        Me.BtConsulta = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RaExcel = New System.Windows.Forms.RadioButton()
        Me.RaTexto = New System.Windows.Forms.RadioButton()
        Me.TxtArquivo = New System.Windows.Forms.TextBox()
        Me.BtDeletar = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BtLocalizar = New System.Windows.Forms.Button()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.RaTerceiro = New System.Windows.Forms.RadioButton()
        Me.FrameConfirma.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.GroupBox2)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = BlueActivity.Controls.Corner.BottomLeft
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.BottomRight
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(2, 2)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(581, 325)
        Me.FrameConfirma.TabIndex = 1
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureCarregando)
        Me.GroupBox1.Controls.Add(Me.RaTerceiro)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.RaSegundo)
        Me.GroupBox1.Controls.Add(Me.RaPrimeiro)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.BtConsulta)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 134)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(540, 174)
        Me.GroupBox1.TabIndex = 166
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Geração do Arquivo TSE"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RaPermissionarios)
        Me.GroupBox3.Controls.Add(Me.RaNotas)
        Me.GroupBox3.Location = New System.Drawing.Point(13, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(512, 50)
        Me.GroupBox3.TabIndex = 53
        Me.GroupBox3.TabStop = False
        '
        'RaPermissionarios
        '
        Me.RaPermissionarios.AutoSize = True
        Me.RaPermissionarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaPermissionarios.Location = New System.Drawing.Point(226, 19)
        Me.RaPermissionarios.Name = "RaPermissionarios"
        Me.RaPermissionarios.Size = New System.Drawing.Size(247, 22)
        Me.RaPermissionarios.TabIndex = 53
        Me.RaPermissionarios.Text = "Pessoas Físicas Permissionárias"
        Me.RaPermissionarios.UseVisualStyleBackColor = True
        '
        'RaNotas
        '
        Me.RaNotas.AutoSize = True
        Me.RaNotas.Checked = True
        Me.RaNotas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaNotas.Location = New System.Drawing.Point(74, 19)
        Me.RaNotas.Name = "RaNotas"
        Me.RaNotas.Size = New System.Drawing.Size(127, 22)
        Me.RaNotas.TabIndex = 52
        Me.RaNotas.TabStop = True
        Me.RaNotas.Text = "Notas Emitidas"
        Me.RaNotas.UseVisualStyleBackColor = True
        '
        'RaSegundo
        '
        Me.RaSegundo.AutoSize = True
        Me.RaSegundo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaSegundo.Location = New System.Drawing.Point(229, 75)
        Me.RaSegundo.Name = "RaSegundo"
        Me.RaSegundo.Size = New System.Drawing.Size(83, 22)
        Me.RaSegundo.TabIndex = 52
        Me.RaSegundo.Text = "Lote 002"
        Me.RaSegundo.UseVisualStyleBackColor = True
        '
        'RaPrimeiro
        '
        Me.RaPrimeiro.AutoSize = True
        Me.RaPrimeiro.Checked = True
        Me.RaPrimeiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaPrimeiro.Location = New System.Drawing.Point(115, 75)
        Me.RaPrimeiro.Name = "RaPrimeiro"
        Me.RaPrimeiro.Size = New System.Drawing.Size(83, 22)
        Me.RaPrimeiro.TabIndex = 51
        Me.RaPrimeiro.TabStop = True
        Me.RaPrimeiro.Text = "Lote 001"
        Me.RaPrimeiro.UseVisualStyleBackColor = True
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Enabled = False
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataFin.Location = New System.Drawing.Point(281, 106)
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataFin.TabIndex = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(248, 110)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 16)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "até"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Enabled = False
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDataIni.Location = New System.Drawing.Point(123, 106)
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(119, 24)
        Me.TxtDataIni.TabIndex = 47
        Me.TxtDataIni.Value = New Date(2026, 10, 15, 0, 0, 0, 0)
        '
        'BtConsulta
        '
        Me.BtConsulta.Image = My.Resources.Resources.ico_salvar
        Me.BtConsulta.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtConsulta.Location = New System.Drawing.Point(210, 139)
        Me.BtConsulta.Name = "BtConsulta"
        Me.BtConsulta.Size = New System.Drawing.Size(104, 27)
        Me.BtConsulta.TabIndex = 3
        Me.BtConsulta.Text = "Gerar"
        Me.BtConsulta.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RaExcel)
        Me.GroupBox2.Controls.Add(Me.RaTexto)
        Me.GroupBox2.Controls.Add(Me.TxtArquivo)
        Me.GroupBox2.Controls.Add(Me.BtDeletar)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.BtLocalizar)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(540, 113)
        Me.GroupBox2.TabIndex = 165
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Importação do Arquivo de Candidatos e órgãos de direção partidária"
        '
        'RaExcel
        '
        Me.RaExcel.AutoSize = True
        Me.RaExcel.Location = New System.Drawing.Point(13, 46)
        Me.RaExcel.Name = "RaExcel"
        Me.RaExcel.Size = New System.Drawing.Size(87, 17)
        Me.RaExcel.TabIndex = 166
        Me.RaExcel.Text = "Formato CSV"
        Me.RaExcel.UseVisualStyleBackColor = True
        '
        'RaTexto
        '
        Me.RaTexto.AutoSize = True
        Me.RaTexto.Checked = True
        Me.RaTexto.Location = New System.Drawing.Point(13, 29)
        Me.RaTexto.Name = "RaTexto"
        Me.RaTexto.Size = New System.Drawing.Size(93, 17)
        Me.RaTexto.TabIndex = 165
        Me.RaTexto.TabStop = True
        Me.RaTexto.Text = "Formato Texto"
        Me.RaTexto.UseVisualStyleBackColor = True
        '
        'TxtArquivo
        '
        Me.TxtArquivo.Enabled = False
        Me.TxtArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtArquivo.Location = New System.Drawing.Point(112, 37)
        Me.TxtArquivo.Name = "TxtArquivo"
        Me.TxtArquivo.Size = New System.Drawing.Size(377, 24)
        Me.TxtArquivo.TabIndex = 162
        '
        'BtDeletar
        '
        Me.BtDeletar.Image = My.Resources.Resources.icon_primary_confirma1
        Me.BtDeletar.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtDeletar.Location = New System.Drawing.Point(99, 69)
        Me.BtDeletar.Name = "BtDeletar"
        Me.BtDeletar.Size = New System.Drawing.Size(148, 35)
        Me.BtDeletar.TabIndex = 163
        Me.BtDeletar.Text = "Importar Candidatos/Part."
        Me.BtDeletar.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.cancelar3
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(282, 69)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(148, 35)
        Me.Button1.TabIndex = 164
        Me.Button1.Text = "Limpar\Cancelar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(109, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 16)
        Me.Label4.TabIndex = 161
        Me.Label4.Text = "Local do Arquivo"
        '
        'BtLocalizar
        '
        Me.BtLocalizar.Image = My.Resources.Resources.open_file
        Me.BtLocalizar.Location = New System.Drawing.Point(495, 36)
        Me.BtLocalizar.Name = "BtLocalizar"
        Me.BtLocalizar.Size = New System.Drawing.Size(30, 26)
        Me.BtLocalizar.TabIndex = 160
        Me.BtLocalizar.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(229, -6)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 167
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'RaTerceiro
        '
        Me.RaTerceiro.AutoSize = True
        Me.RaTerceiro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaTerceiro.Location = New System.Drawing.Point(346, 75)
        Me.RaTerceiro.Name = "RaTerceiro"
        Me.RaTerceiro.Size = New System.Drawing.Size(83, 22)
        Me.RaTerceiro.TabIndex = 54
        Me.RaTerceiro.Text = "Lote 003"
        Me.RaTerceiro.UseVisualStyleBackColor = True
        '
        'FrmExportaTSE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 334)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmExportaTSE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Exportação TSE"
        Me.FrameConfirma.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents BtLocalizar As System.Windows.Forms.Button
    Friend WithEvents TxtArquivo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtDeletar As System.Windows.Forms.Button
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDataFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents BtConsulta As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RaSegundo As System.Windows.Forms.RadioButton
    Friend WithEvents RaPrimeiro As System.Windows.Forms.RadioButton
    Friend WithEvents RaExcel As System.Windows.Forms.RadioButton
    Friend WithEvents RaTexto As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RaPermissionarios As System.Windows.Forms.RadioButton
    Friend WithEvents RaNotas As System.Windows.Forms.RadioButton
    Friend WithEvents RaTerceiro As System.Windows.Forms.RadioButton
End Class
