<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAberturaExercicio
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
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.LblBaseItens = New System.Windows.Forms.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtIndiceItensFiscal = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtIndiceQuadraLogra = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtIndiceSecaoFace = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ChDecimais = New System.Windows.Forms.CheckBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtIndiceEstConser = New System.Windows.Forms.TextBox()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtIndiceCobranca = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtIndiceExcesso = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtIndiceMinimo = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtIndiceSetor = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtIndiceTc = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtImoveis = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblExercicioBase = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lblexercicio = New System.Windows.Forms.TextBox()
        Me.labe = New System.Windows.Forms.Label()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.FrameConfirma.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.FrameConfirma.Controls.Add(Me.Button15)
        Me.FrameConfirma.Controls.Add(Me.Label29)
        Me.FrameConfirma.Controls.Add(Me.LblBaseItens)
        Me.FrameConfirma.Controls.Add(Me.Button14)
        Me.FrameConfirma.Controls.Add(Me.Label28)
        Me.FrameConfirma.Controls.Add(Me.Label27)
        Me.FrameConfirma.Controls.Add(Me.TxtIndiceItensFiscal)
        Me.FrameConfirma.Controls.Add(Me.Button13)
        Me.FrameConfirma.Controls.Add(Me.Label26)
        Me.FrameConfirma.Controls.Add(Me.Button12)
        Me.FrameConfirma.Controls.Add(Me.Label25)
        Me.FrameConfirma.Controls.Add(Me.Label23)
        Me.FrameConfirma.Controls.Add(Me.TxtIndiceQuadraLogra)
        Me.FrameConfirma.Controls.Add(Me.Button11)
        Me.FrameConfirma.Controls.Add(Me.Label24)
        Me.FrameConfirma.Controls.Add(Me.Label21)
        Me.FrameConfirma.Controls.Add(Me.TxtIndiceSecaoFace)
        Me.FrameConfirma.Controls.Add(Me.Button10)
        Me.FrameConfirma.Controls.Add(Me.Label22)
        Me.FrameConfirma.Controls.Add(Me.ChDecimais)
        Me.FrameConfirma.Controls.Add(Me.Label18)
        Me.FrameConfirma.Controls.Add(Me.TxtIndiceEstConser)
        Me.FrameConfirma.Controls.Add(Me.Button9)
        Me.FrameConfirma.Controls.Add(Me.Label19)
        Me.FrameConfirma.Controls.Add(Me.GroupBox2)
        Me.FrameConfirma.Controls.Add(Me.Label10)
        Me.FrameConfirma.Controls.Add(Me.TxtIndiceSetor)
        Me.FrameConfirma.Controls.Add(Me.Button5)
        Me.FrameConfirma.Controls.Add(Me.Label11)
        Me.FrameConfirma.Controls.Add(Me.Label9)
        Me.FrameConfirma.Controls.Add(Me.TxtIndiceTc)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.Label8)
        Me.FrameConfirma.Controls.Add(Me.Button3)
        Me.FrameConfirma.Controls.Add(Me.Label7)
        Me.FrameConfirma.Controls.Add(Me.Button2)
        Me.FrameConfirma.Controls.Add(Me.Label6)
        Me.FrameConfirma.Controls.Add(Me.Label5)
        Me.FrameConfirma.Controls.Add(Me.Label4)
        Me.FrameConfirma.Controls.Add(Me.Label3)
        Me.FrameConfirma.Controls.Add(Me.Button1)
        Me.FrameConfirma.Controls.Add(Me.Label1)
        Me.FrameConfirma.Controls.Add(Me.BtImoveis)
        Me.FrameConfirma.Controls.Add(Me.Label2)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType((BlueActivity.Controls.Corner.TopRight Or BlueActivity.Controls.Corner.BottomLeft), BlueActivity.Controls.Corner)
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
        Me.FrameConfirma.Location = New System.Drawing.Point(1, 4)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(493, 722)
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
        'LblBaseItens
        '
        Me.LblBaseItens.AutoSize = True
        Me.LblBaseItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblBaseItens.Location = New System.Drawing.Point(213, 463)
        Me.LblBaseItens.Name = "LblBaseItens"
        Me.LblBaseItens.Size = New System.Drawing.Size(40, 18)
        Me.LblBaseItens.TabIndex = 199
        Me.LblBaseItens.Text = "2020"
        '
        'Button14
        '
        Me.Button14.Image = My.Resources.Resources.incluir_off
        Me.Button14.Location = New System.Drawing.Point(25, 459)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(25, 27)
        Me.Button14.TabIndex = 18
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(50, 464)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(166, 16)
        Me.Label28.TabIndex = 197
        Me.Label28.Text = "Atualizar Itens Fiscal base:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(273, 464)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(118, 16)
        Me.Label27.TabIndex = 196
        Me.Label27.Text = "Índice Aumento %:"
        '
        'TxtIndiceItensFiscal
        '
        Me.TxtIndiceItensFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceItensFiscal.Location = New System.Drawing.Point(397, 458)
        Me.TxtIndiceItensFiscal.MaxLength = 15
        Me.TxtIndiceItensFiscal.Name = "TxtIndiceItensFiscal"
        Me.TxtIndiceItensFiscal.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceItensFiscal.TabIndex = 19
        Me.TxtIndiceItensFiscal.Text = "0,0000"
        Me.TxtIndiceItensFiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button13
        '
        Me.Button13.Image = My.Resources.Resources.incluir_off
        Me.Button13.Location = New System.Drawing.Point(275, 425)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(25, 27)
        Me.Button13.TabIndex = 17
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(299, 430)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(181, 16)
        Me.Label26.TabIndex = 193
        Me.Label26.Text = "Geração Itens Fiscal Valores"
        '
        'Button12
        '
        Me.Button12.Image = My.Resources.Resources.incluir_off
        Me.Button12.Location = New System.Drawing.Point(275, 390)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(25, 27)
        Me.Button12.TabIndex = 15
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(299, 395)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(143, 16)
        Me.Label25.TabIndex = 191
        Me.Label25.Text = "Geração Multa e Juros"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(273, 252)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(118, 16)
        Me.Label23.TabIndex = 190
        Me.Label23.Text = "Índice Aumento %:"
        '
        'TxtIndiceQuadraLogra
        '
        Me.TxtIndiceQuadraLogra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceQuadraLogra.Location = New System.Drawing.Point(397, 245)
        Me.TxtIndiceQuadraLogra.MaxLength = 15
        Me.TxtIndiceQuadraLogra.Name = "TxtIndiceQuadraLogra"
        Me.TxtIndiceQuadraLogra.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceQuadraLogra.TabIndex = 13
        Me.TxtIndiceQuadraLogra.Text = "0,0000"
        Me.TxtIndiceQuadraLogra.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button11
        '
        Me.Button11.Image = My.Resources.Resources.incluir_off
        Me.Button11.Location = New System.Drawing.Point(25, 247)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(25, 27)
        Me.Button11.TabIndex = 12
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(56, 252)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(133, 16)
        Me.Label24.TabIndex = 187
        Me.Label24.Text = "Quadra / Logradouro"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(273, 216)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(118, 16)
        Me.Label21.TabIndex = 186
        Me.Label21.Text = "Índice Aumento %:"
        '
        'TxtIndiceSecaoFace
        '
        Me.TxtIndiceSecaoFace.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceSecaoFace.Location = New System.Drawing.Point(397, 211)
        Me.TxtIndiceSecaoFace.MaxLength = 15
        Me.TxtIndiceSecaoFace.Name = "TxtIndiceSecaoFace"
        Me.TxtIndiceSecaoFace.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceSecaoFace.TabIndex = 11
        Me.TxtIndiceSecaoFace.Text = "0,0000"
        Me.TxtIndiceSecaoFace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button10
        '
        Me.Button10.Image = My.Resources.Resources.incluir_off
        Me.Button10.Location = New System.Drawing.Point(25, 211)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(25, 27)
        Me.Button10.TabIndex = 10
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(56, 216)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(89, 16)
        Me.Label22.TabIndex = 183
        Me.Label22.Text = "Seção / Face"
        '
        'ChDecimais
        '
        Me.ChDecimais.AutoSize = True
        Me.ChDecimais.Location = New System.Drawing.Point(397, 83)
        Me.ChDecimais.Name = "ChDecimais"
        Me.ChDecimais.Size = New System.Drawing.Size(90, 17)
        Me.ChDecimais.TabIndex = 182
        Me.ChDecimais.Text = "2 Casas Dec."
        Me.ChDecimais.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(273, 180)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(118, 16)
        Me.Label18.TabIndex = 181
        Me.Label18.Text = "Índice Aumento %:"
        '
        'TxtIndiceEstConser
        '
        Me.TxtIndiceEstConser.Enabled = False
        Me.TxtIndiceEstConser.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceEstConser.Location = New System.Drawing.Point(397, 175)
        Me.TxtIndiceEstConser.MaxLength = 15
        Me.TxtIndiceEstConser.Name = "TxtIndiceEstConser"
        Me.TxtIndiceEstConser.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceEstConser.TabIndex = 9
        Me.TxtIndiceEstConser.Text = "0,0000"
        Me.TxtIndiceEstConser.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button9
        '
        Me.Button9.Image = My.Resources.Resources.incluir_off
        Me.Button9.Location = New System.Drawing.Point(25, 175)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(25, 27)
        Me.Button9.TabIndex = 8
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(56, 180)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(174, 16)
        Me.Label19.TabIndex = 178
        Me.Label19.Text = "Tabela - Est. Conser. - IPTU"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.TxtIndiceCobranca)
        Me.GroupBox2.Controls.Add(Me.Button8)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.TxtIndiceExcesso)
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.TxtIndiceMinimo)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 510)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(464, 125)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Agua e Esgoto"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(258, 92)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(118, 16)
        Me.Label16.TabIndex = 188
        Me.Label16.Text = "Índice Aumento %:"
        '
        'TxtIndiceCobranca
        '
        Me.TxtIndiceCobranca.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceCobranca.Location = New System.Drawing.Point(382, 87)
        Me.TxtIndiceCobranca.MaxLength = 15
        Me.TxtIndiceCobranca.Name = "TxtIndiceCobranca"
        Me.TxtIndiceCobranca.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceCobranca.TabIndex = 6
        Me.TxtIndiceCobranca.Text = "0,0000"
        Me.TxtIndiceCobranca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button8
        '
        Me.Button8.Image = My.Resources.Resources.incluir_off
        Me.Button8.Location = New System.Drawing.Point(10, 87)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(25, 27)
        Me.Button8.TabIndex = 5
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(41, 92)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(175, 16)
        Me.Label17.TabIndex = 185
        Me.Label17.Text = "Água - Tabela de Cobrança"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(258, 59)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(118, 16)
        Me.Label14.TabIndex = 184
        Me.Label14.Text = "Índice Aumento %:"
        '
        'TxtIndiceExcesso
        '
        Me.TxtIndiceExcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceExcesso.Location = New System.Drawing.Point(382, 54)
        Me.TxtIndiceExcesso.MaxLength = 15
        Me.TxtIndiceExcesso.Name = "TxtIndiceExcesso"
        Me.TxtIndiceExcesso.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceExcesso.TabIndex = 4
        Me.TxtIndiceExcesso.Text = "0,0000"
        Me.TxtIndiceExcesso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.incluir_off
        Me.Button7.Location = New System.Drawing.Point(10, 54)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(25, 27)
        Me.Button7.TabIndex = 3
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(41, 59)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(179, 16)
        Me.Label15.TabIndex = 181
        Me.Label15.Text = "Água - Cadastro de Excesso"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(258, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(118, 16)
        Me.Label12.TabIndex = 180
        Me.Label12.Text = "Índice Aumento %:"
        '
        'TxtIndiceMinimo
        '
        Me.TxtIndiceMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceMinimo.Location = New System.Drawing.Point(382, 21)
        Me.TxtIndiceMinimo.MaxLength = 15
        Me.TxtIndiceMinimo.Name = "TxtIndiceMinimo"
        Me.TxtIndiceMinimo.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceMinimo.TabIndex = 2
        Me.TxtIndiceMinimo.Text = "0,0000"
        Me.TxtIndiceMinimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.incluir_off
        Me.Button6.Location = New System.Drawing.Point(10, 21)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(25, 27)
        Me.Button6.TabIndex = 1
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(41, 26)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(170, 16)
        Me.Label13.TabIndex = 177
        Me.Label13.Text = "Água - Cadastro de Minimo"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(273, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 16)
        Me.Label10.TabIndex = 176
        Me.Label10.Text = "Índice Aumento %:"
        '
        'TxtIndiceSetor
        '
        Me.TxtIndiceSetor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceSetor.Location = New System.Drawing.Point(397, 140)
        Me.TxtIndiceSetor.MaxLength = 15
        Me.TxtIndiceSetor.Name = "TxtIndiceSetor"
        Me.TxtIndiceSetor.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceSetor.TabIndex = 7
        Me.TxtIndiceSetor.Text = "0,0000"
        Me.TxtIndiceSetor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.incluir_off
        Me.Button5.Location = New System.Drawing.Point(25, 140)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(25, 27)
        Me.Button5.TabIndex = 6
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(56, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(135, 16)
        Me.Label11.TabIndex = 173
        Me.Label11.Text = "Tabela - Setor - IPTU"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(273, 111)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 16)
        Me.Label9.TabIndex = 172
        Me.Label9.Text = "Índice Aumento %:"
        '
        'TxtIndiceTc
        '
        Me.TxtIndiceTc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIndiceTc.Location = New System.Drawing.Point(397, 106)
        Me.TxtIndiceTc.MaxLength = 15
        Me.TxtIndiceTc.Name = "TxtIndiceTc"
        Me.TxtIndiceTc.Size = New System.Drawing.Size(77, 24)
        Me.TxtIndiceTc.TabIndex = 5
        Me.TxtIndiceTc.Text = "0,0000"
        Me.TxtIndiceTc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.incluir_off
        Me.Button4.Location = New System.Drawing.Point(25, 106)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 27)
        Me.Button4.TabIndex = 4
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(56, 111)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(195, 16)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Tabela - Tipo Construção IPTU"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.incluir_off
        Me.Button3.Location = New System.Drawing.Point(25, 424)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 27)
        Me.Button3.TabIndex = 16
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(50, 429)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(224, 16)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Geração Itens Fiscal (WebServicos)"
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off
        Me.Button2.Location = New System.Drawing.Point(25, 390)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 27)
        Me.Button2.TabIndex = 14
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(50, 395)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(205, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Geração Parâmetros do Sistema"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(93, 352)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "- Plano Local"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(94, 333)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "- Plano de Contas"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(90, 371)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "- Tributos"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.incluir_off
        Me.Button1.Location = New System.Drawing.Point(25, 310)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 27)
        Me.Button1.TabIndex = 14
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 315)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(286, 16)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Geração de Tributos e Classificações Contábil"
        '
        'BtImoveis
        '
        Me.BtImoveis.Image = My.Resources.Resources.incluir_off
        Me.BtImoveis.Location = New System.Drawing.Point(25, 73)
        Me.BtImoveis.Name = "BtImoveis"
        Me.BtImoveis.Size = New System.Drawing.Size(25, 27)
        Me.BtImoveis.TabIndex = 3
        Me.BtImoveis.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(56, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(232, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Geração de Imóveis para o exercício."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblExercicioBase)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.lblexercicio)
        Me.GroupBox1.Controls.Add(Me.labe)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(449, 51)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'LblExercicioBase
        '
        Me.LblExercicioBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblExercicioBase.Location = New System.Drawing.Point(127, 16)
        Me.LblExercicioBase.MaxLength = 4
        Me.LblExercicioBase.Name = "LblExercicioBase"
        Me.LblExercicioBase.Size = New System.Drawing.Size(49, 24)
        Me.LblExercicioBase.TabIndex = 0
        Me.LblExercicioBase.Text = "9999"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(4, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(117, 20)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "Exercício Base:"
        '
        'lblexercicio
        '
        Me.lblexercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblexercicio.Location = New System.Drawing.Point(369, 16)
        Me.lblexercicio.MaxLength = 4
        Me.lblexercicio.Name = "lblexercicio"
        Me.lblexercicio.Size = New System.Drawing.Size(49, 24)
        Me.lblexercicio.TabIndex = 1
        Me.lblexercicio.Text = "9999"
        '
        'labe
        '
        Me.labe.AutoSize = True
        Me.labe.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labe.Location = New System.Drawing.Point(202, 19)
        Me.labe.Name = "labe"
        Me.labe.Size = New System.Drawing.Size(164, 20)
        Me.labe.TabIndex = 3
        Me.labe.Text = "Abertura do Exercício:"
        '
        'Button15
        '
        Me.Button15.Image = My.Resources.Resources.incluir_off
        Me.Button15.Location = New System.Drawing.Point(25, 279)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(25, 27)
        Me.Button15.TabIndex = 200
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(56, 284)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(193, 16)
        Me.Label29.TabIndex = 201
        Me.Label29.Text = "Geração Itens de Cálculo IPTU"
        '
        'FrmAberturaExercicio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(515, 412)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmAberturaExercicio"
        Me.Text = "Parâmetros - Abertura de Exercício"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents labe As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtImoveis As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceTc As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceSetor As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceMinimo As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceExcesso As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceCobranca As System.Windows.Forms.TextBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceEstConser As System.Windows.Forms.TextBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents lblexercicio As System.Windows.Forms.TextBox
    Friend WithEvents ChDecimais As System.Windows.Forms.CheckBox
    Friend WithEvents LblExercicioBase As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceSecaoFace As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceQuadraLogra As System.Windows.Forms.TextBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LblBaseItens As System.Windows.Forms.Label
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TxtIndiceItensFiscal As System.Windows.Forms.TextBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label

End Class
