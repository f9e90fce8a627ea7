<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfiguracaoInicial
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PainelSimulacao = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.TxtCaminhoRel = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtSenha = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtUsuario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtBase = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtIp = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbtipo = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PainelSimulacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.run_button_png
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(308, 315)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(116, 49)
        Me.Button2.TabIndex = 149
        Me.Button2.Text = "Configurar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PainelSimulacao
        '
        Me.PainelSimulacao.BackColor = System.Drawing.Color.Transparent
        Me.PainelSimulacao.Border = True
        Me.PainelSimulacao.BorderColor = System.Drawing.Color.Black
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha1)
        Me.PainelSimulacao.Colors.Add(Me.ColorWithAlpha2)
        Me.PainelSimulacao.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.PainelSimulacao.Controls.Add(Me.TxtCaminhoRel)
        Me.PainelSimulacao.Controls.Add(Me.Label6)
        Me.PainelSimulacao.Controls.Add(Me.Button1)
        Me.PainelSimulacao.Controls.Add(Me.TxtSenha)
        Me.PainelSimulacao.Controls.Add(Me.Label4)
        Me.PainelSimulacao.Controls.Add(Me.TxtUsuario)
        Me.PainelSimulacao.Controls.Add(Me.Label5)
        Me.PainelSimulacao.Controls.Add(Me.TxtBase)
        Me.PainelSimulacao.Controls.Add(Me.Label2)
        Me.PainelSimulacao.Controls.Add(Me.TxtIp)
        Me.PainelSimulacao.Controls.Add(Me.Label1)
        Me.PainelSimulacao.Controls.Add(Me.cmbtipo)
        Me.PainelSimulacao.Controls.Add(Me.Label3)
        Me.PainelSimulacao.CornerRadius = 20
        Me.PainelSimulacao.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.PainelSimulacao.Enabled = False
        Me.PainelSimulacao.Gradient = True
        Me.PainelSimulacao.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.PainelSimulacao.GradientOffset = 1.0!
        Me.PainelSimulacao.GradientSize = New System.Drawing.Size(0, 0)
        Me.PainelSimulacao.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.PainelSimulacao.Grayscale = False
        Me.PainelSimulacao.Image = My.Resources.Resources.servidor
        Me.PainelSimulacao.ImageAlpha = 85
        Me.PainelSimulacao.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.PainelSimulacao.ImagePosition = BlueActivity.Controls.ImagePosition.Center
        Me.PainelSimulacao.ImageSize = New System.Drawing.Size(48, 48)
        Me.PainelSimulacao.Location = New System.Drawing.Point(-3, 3)
        Me.PainelSimulacao.Name = "PainelSimulacao"
        Me.PainelSimulacao.Rounded = True
        Me.PainelSimulacao.Size = New System.Drawing.Size(438, 306)
        Me.PainelSimulacao.TabIndex = 0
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
        'TxtCaminhoRel
        '
        Me.TxtCaminhoRel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCaminhoRel.Location = New System.Drawing.Point(19, 210)
        Me.TxtCaminhoRel.Name = "TxtCaminhoRel"
        Me.TxtCaminhoRel.Size = New System.Drawing.Size(396, 24)
        Me.TxtCaminhoRel.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(119, 16)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Caminho Relatório"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_salvar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(162, 249)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(116, 36)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Gravar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtSenha
        '
        Me.TxtSenha.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSenha.Location = New System.Drawing.Point(220, 152)
        Me.TxtSenha.Name = "TxtSenha"
        Me.TxtSenha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtSenha.Size = New System.Drawing.Size(195, 24)
        Me.TxtSenha.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(217, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 16)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Senha / Password"
        '
        'TxtUsuario
        '
        Me.TxtUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUsuario.Location = New System.Drawing.Point(19, 152)
        Me.TxtUsuario.Name = "TxtUsuario"
        Me.TxtUsuario.Size = New System.Drawing.Size(195, 24)
        Me.TxtUsuario.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 16)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Usuário / User"
        '
        'TxtBase
        '
        Me.TxtBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBase.Location = New System.Drawing.Point(220, 93)
        Me.TxtBase.Name = "TxtBase"
        Me.TxtBase.Size = New System.Drawing.Size(195, 24)
        Me.TxtBase.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(217, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(174, 16)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Base de Dados \ DataBase"
        '
        'TxtIp
        '
        Me.TxtIp.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIp.Location = New System.Drawing.Point(19, 93)
        Me.TxtIp.Name = "TxtIp"
        Me.TxtIp.Size = New System.Drawing.Size(195, 24)
        Me.TxtIp.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 16)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Data Source / IP"
        '
        'cmbtipo
        '
        Me.cmbtipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbtipo.FormattingEnabled = True
        Me.cmbtipo.Items.AddRange(New Object() {"0 - Windows Authentication Mode", "1 - Sql Server and Windows Authentication Mode"})
        Me.cmbtipo.Location = New System.Drawing.Point(19, 38)
        Me.cmbtipo.Name = "cmbtipo"
        Me.cmbtipo.Size = New System.Drawing.Size(396, 24)
        Me.cmbtipo.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(124, 16)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Modo Autenticação"
        '
        'FrmConfiguracaoInicial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 372)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.PainelSimulacao)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConfiguracaoInicial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "parametros de configuração - arrecadação"
        Me.PainelSimulacao.ResumeLayout(False)
        Me.PainelSimulacao.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PainelSimulacao As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents cmbtipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtSenha As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtUsuario As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtBase As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtIp As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TxtCaminhoRel As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
