<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImpressaoArq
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
        Me.Frame = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtMensagemParcelas = New System.Windows.Forms.TextBox()
        Me.TxtMensagemUnica = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtCedente = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtAgencia = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BtLimpar = New System.Windows.Forms.Button()
        Me.BtRequerimento = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TxtComentario = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDatadoArquivo = New System.Windows.Forms.DateTimePicker()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.ChISS = New System.Windows.Forms.CheckBox()
        Me.Frame.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BackColor = System.Drawing.Color.Transparent
        Me.Frame.Border = True
        Me.Frame.BorderColor = System.Drawing.Color.Black
        Me.Frame.Colors.Add(Me.ColorWithAlpha1)
        Me.Frame.Colors.Add(Me.ColorWithAlpha2)
        Me.Frame.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.Frame.Controls.Add(Me.GroupBox5)
        Me.Frame.Controls.Add(Me.GroupBox2)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.BtLimpar)
        Me.Frame.Controls.Add(Me.BtRequerimento)
        Me.Frame.Controls.Add(Me.GroupBox4)
        Me.Frame.Controls.Add(Me.GroupBox3)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.CornerRadius = 20
        Me.Frame.Corners = BlueActivity.Controls.Corner.BottomRight
        Me.Frame.Gradient = True
        Me.Frame.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Frame.GradientOffset = 1.0!
        Me.Frame.GradientSize = New System.Drawing.Size(0, 0)
        Me.Frame.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.Frame.Grayscale = False
        Me.Frame.Image = My.Resources.Resources.impressao
        Me.Frame.ImageAlpha = 80
        Me.Frame.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.Frame.ImagePosition = BlueActivity.Controls.ImagePosition.Left
        Me.Frame.ImageSize = New System.Drawing.Size(48, 48)
        Me.Frame.Location = New System.Drawing.Point(1, 1)
        Me.Frame.Name = "Frame"
        Me.Frame.Rounded = True
        Me.Frame.Size = New System.Drawing.Size(715, 402)
        Me.Frame.TabIndex = 0
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.SystemColors.Highlight
        Me.ColorWithAlpha1.Parent = Me.Frame
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.SystemColors.InactiveBorder
        Me.ColorWithAlpha2.Parent = Me.Frame
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.TxtMensagemParcelas)
        Me.GroupBox5.Controls.Add(Me.TxtMensagemUnica)
        Me.GroupBox5.Location = New System.Drawing.Point(23, 270)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(670, 77)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Mensagens no carne (desconto, juros e multa)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(9, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 16)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Parcelas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Parcela Única:"
        '
        'TxtMensagemParcelas
        '
        Me.TxtMensagemParcelas.BackColor = System.Drawing.Color.White
        Me.TxtMensagemParcelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMensagemParcelas.Location = New System.Drawing.Point(129, 47)
        Me.TxtMensagemParcelas.MaxLength = 70
        Me.TxtMensagemParcelas.Name = "TxtMensagemParcelas"
        Me.TxtMensagemParcelas.Size = New System.Drawing.Size(529, 24)
        Me.TxtMensagemParcelas.TabIndex = 2
        '
        'TxtMensagemUnica
        '
        Me.TxtMensagemUnica.BackColor = System.Drawing.Color.White
        Me.TxtMensagemUnica.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMensagemUnica.Location = New System.Drawing.Point(129, 19)
        Me.TxtMensagemUnica.MaxLength = 70
        Me.TxtMensagemUnica.Name = "TxtMensagemUnica"
        Me.TxtMensagemUnica.Size = New System.Drawing.Size(529, 24)
        Me.TxtMensagemUnica.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TxtCedente)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtAgencia)
        Me.GroupBox2.Location = New System.Drawing.Point(23, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(670, 46)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(292, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Código Cedente:"
        '
        'TxtCedente
        '
        Me.TxtCedente.BackColor = System.Drawing.Color.White
        Me.TxtCedente.Enabled = False
        Me.TxtCedente.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCedente.Location = New System.Drawing.Point(407, 14)
        Me.TxtCedente.MaxLength = 4
        Me.TxtCedente.Name = "TxtCedente"
        Me.TxtCedente.Size = New System.Drawing.Size(159, 24)
        Me.TxtCedente.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(73, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 16)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Agência:"
        '
        'TxtAgencia
        '
        Me.TxtAgencia.BackColor = System.Drawing.Color.White
        Me.TxtAgencia.Enabled = False
        Me.TxtAgencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAgencia.Location = New System.Drawing.Point(146, 14)
        Me.TxtAgencia.MaxLength = 4
        Me.TxtAgencia.Name = "TxtAgencia"
        Me.TxtAgencia.Size = New System.Drawing.Size(119, 24)
        Me.TxtAgencia.TabIndex = 17
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Image = My.Resources.Resources.ico_salvar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(283, 354)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(141, 30)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Gerar/Salvar Arquivo"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtLimpar
        '
        Me.BtLimpar.Image = My.Resources.Resources.limpar
        Me.BtLimpar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtLimpar.Location = New System.Drawing.Point(430, 354)
        Me.BtLimpar.Name = "BtLimpar"
        Me.BtLimpar.Size = New System.Drawing.Size(141, 30)
        Me.BtLimpar.TabIndex = 7
        Me.BtLimpar.Text = "Limpar"
        Me.BtLimpar.UseVisualStyleBackColor = True
        '
        'BtRequerimento
        '
        Me.BtRequerimento.Image = My.Resources.Resources.ico_imprimir3
        Me.BtRequerimento.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRequerimento.Location = New System.Drawing.Point(136, 353)
        Me.BtRequerimento.Name = "BtRequerimento"
        Me.BtRequerimento.Size = New System.Drawing.Size(141, 31)
        Me.BtRequerimento.TabIndex = 5
        Me.BtRequerimento.Text = "Gerar Arq. Impressão"
        Me.BtRequerimento.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtRequerimento.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TxtComentario)
        Me.GroupBox4.Location = New System.Drawing.Point(23, 209)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(670, 55)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Comentários para identificação do arquivo"
        '
        'TxtComentario
        '
        Me.TxtComentario.BackColor = System.Drawing.Color.White
        Me.TxtComentario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComentario.Location = New System.Drawing.Point(10, 19)
        Me.TxtComentario.MaxLength = 70
        Me.TxtComentario.Name = "TxtComentario"
        Me.TxtComentario.Size = New System.Drawing.Size(648, 24)
        Me.TxtComentario.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChISS)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.CmbSistema)
        Me.GroupBox3.Location = New System.Drawing.Point(23, 134)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(670, 69)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Módulo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 16)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(10, 38)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(648, 24)
        Me.CmbSistema.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtDatadoArquivo)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.CmbArrecadacao)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtExercicio)
        Me.GroupBox1.Location = New System.Drawing.Point(23, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(670, 69)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(77, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 16)
        Me.Label3.TabIndex = 132
        Me.Label3.Text = "Data do Arquivo"
        '
        'TxtDatadoArquivo
        '
        Me.TxtDatadoArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDatadoArquivo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDatadoArquivo.Location = New System.Drawing.Point(80, 34)
        Me.TxtDatadoArquivo.Name = "TxtDatadoArquivo"
        Me.TxtDatadoArquivo.Size = New System.Drawing.Size(119, 24)
        Me.TxtDatadoArquivo.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(222, 15)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(137, 16)
        Me.Label20.TabIndex = 130
        Me.Label20.Text = "Tipo de Arrecadação"
        '
        'CmbArrecadacao
        '
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(226, 34)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(432, 24)
        Me.CmbArrecadacao.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Exercício"
        '
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(10, 34)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 0
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(317, 170)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 138
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'ChISS
        '
        Me.ChISS.AutoSize = True
        Me.ChISS.Location = New System.Drawing.Point(577, 18)
        Me.ChISS.Name = "ChISS"
        Me.ChISS.Size = New System.Drawing.Size(88, 17)
        Me.ChISS.TabIndex = 39
        Me.ChISS.Text = "Somente ISS"
        Me.ChISS.UseVisualStyleBackColor = True
        '
        'FrmImpressaoArq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(715, 415)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmImpressaoArq"
        Me.Text = "Geração de Arquivo Texto para Impressão"
        Me.Frame.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Frame As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtLimpar As System.Windows.Forms.Button
    Friend WithEvents BtRequerimento As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtComentario As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CmbArrecadacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtExercicio As System.Windows.Forms.TextBox
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDatadoArquivo As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtAgencia As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtCedente As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtMensagemParcelas As System.Windows.Forms.TextBox
    Friend WithEvents TxtMensagemUnica As System.Windows.Forms.TextBox
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents ChISS As System.Windows.Forms.CheckBox
End Class
