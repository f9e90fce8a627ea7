<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaCertidaoDivida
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
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.GrRelExecucoes = New System.Windows.Forms.GroupBox()
        Me.ChRelResumido = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.RaContribuinte = New System.Windows.Forms.RadioButton()
        Me.RaCertidao = New System.Windows.Forms.RadioButton()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ChAssinatura = New System.Windows.Forms.CheckBox()
        Me.ChPDF = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ChTributos = New System.Windows.Forms.CheckBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RaDetalhada = New System.Windows.Forms.RadioButton()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtExercicioFin = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtExercicioIni = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.GrDetalhamento = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lbldescricao = New System.Windows.Forms.Label()
        Me.DtGrid1 = New System.Windows.Forms.DataGridView()
        Me.FrameConfirma.SuspendLayout()
        Me.GrRelExecucoes.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrDetalhamento.SuspendLayout()
        CType(Me.DtGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FrameConfirma.Controls.Add(Me.GrRelExecucoes)
        Me.FrameConfirma.Controls.Add(Me.Button6)
        Me.FrameConfirma.Controls.Add(Me.GroupBox4)
        Me.FrameConfirma.Controls.Add(Me.GroupBox3)
        Me.FrameConfirma.Controls.Add(Me.Button5)
        Me.FrameConfirma.Controls.Add(Me.Button3)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.GroupBox2)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType((BlueActivity.Controls.Corner.TopRight Or BlueActivity.Controls.Corner.BottomRight), BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.pesquisar
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = BlueActivity.Controls.ImagePosition.BottomLeft
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-5, 5)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(809, 424)
        Me.FrameConfirma.TabIndex = 150
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'GrRelExecucoes
        '
        Me.GrRelExecucoes.Controls.Add(Me.ChRelResumido)
        Me.GrRelExecucoes.Controls.Add(Me.GroupBox6)
        Me.GrRelExecucoes.Controls.Add(Me.Button7)
        Me.GrRelExecucoes.Location = New System.Drawing.Point(404, 223)
        Me.GrRelExecucoes.Name = "GrRelExecucoes"
        Me.GrRelExecucoes.Size = New System.Drawing.Size(143, 152)
        Me.GrRelExecucoes.TabIndex = 142
        Me.GrRelExecucoes.TabStop = False
        Me.GrRelExecucoes.Text = "Rel. Execuções"
        Me.GrRelExecucoes.Visible = False
        '
        'ChRelResumido
        '
        Me.ChRelResumido.AutoSize = True
        Me.ChRelResumido.Location = New System.Drawing.Point(39, 89)
        Me.ChRelResumido.Name = "ChRelResumido"
        Me.ChRelResumido.Size = New System.Drawing.Size(73, 17)
        Me.ChRelResumido.TabIndex = 142
        Me.ChRelResumido.Text = "Resumido"
        Me.ChRelResumido.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RaContribuinte)
        Me.GroupBox6.Controls.Add(Me.RaCertidao)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(6, 16)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(130, 65)
        Me.GroupBox6.TabIndex = 141
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "O r d e m"
        '
        'RaContribuinte
        '
        Me.RaContribuinte.AutoSize = True
        Me.RaContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaContribuinte.Location = New System.Drawing.Point(9, 38)
        Me.RaContribuinte.Name = "RaContribuinte"
        Me.RaContribuinte.Size = New System.Drawing.Size(81, 17)
        Me.RaContribuinte.TabIndex = 1
        Me.RaContribuinte.TabStop = True
        Me.RaContribuinte.Text = "Contribuinte"
        Me.RaContribuinte.UseVisualStyleBackColor = True
        '
        'RaCertidao
        '
        Me.RaCertidao.AutoSize = True
        Me.RaCertidao.Checked = True
        Me.RaCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RaCertidao.Location = New System.Drawing.Point(9, 18)
        Me.RaCertidao.Name = "RaCertidao"
        Me.RaCertidao.Size = New System.Drawing.Size(82, 17)
        Me.RaCertidao.TabIndex = 0
        Me.RaCertidao.TabStop = True
        Me.RaCertidao.Text = "N.º Certidão"
        Me.RaCertidao.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.ico_imprimir
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(34, 113)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(78, 29)
        Me.Button7.TabIndex = 140
        Me.Button7.Text = "Imprimir"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.ico_imprimir
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(403, 380)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(149, 29)
        Me.Button6.TabIndex = 139
        Me.Button6.Text = "Rel. Execuções Geradas"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ChAssinatura)
        Me.GroupBox4.Controls.Add(Me.ChPDF)
        Me.GroupBox4.Location = New System.Drawing.Point(404, 336)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(387, 36)
        Me.GroupBox4.TabIndex = 141
        Me.GroupBox4.TabStop = False
        '
        'ChAssinatura
        '
        Me.ChAssinatura.AutoSize = True
        Me.ChAssinatura.Location = New System.Drawing.Point(48, 14)
        Me.ChAssinatura.Name = "ChAssinatura"
        Me.ChAssinatura.Size = New System.Drawing.Size(114, 17)
        Me.ChAssinatura.TabIndex = 140
        Me.ChAssinatura.Text = "Colocar Assinatura"
        Me.ChAssinatura.UseVisualStyleBackColor = True
        '
        'ChPDF
        '
        Me.ChPDF.AutoSize = True
        Me.ChPDF.Location = New System.Drawing.Point(202, 14)
        Me.ChPDF.Name = "ChPDF"
        Me.ChPDF.Size = New System.Drawing.Size(141, 17)
        Me.ChPDF.TabIndex = 139
        Me.ChPDF.Text = "Geração Arquivo(s) PDF"
        Me.ChPDF.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ChTributos)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Controls.Add(Me.RaDetalhada)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 336)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(383, 37)
        Me.GroupBox3.TabIndex = 140
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Modo Impressão Certidão"
        '
        'ChTributos
        '
        Me.ChTributos.AutoSize = True
        Me.ChTributos.Checked = True
        Me.ChTributos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChTributos.Location = New System.Drawing.Point(257, 15)
        Me.ChTributos.Name = "ChTributos"
        Me.ChTributos.Size = New System.Drawing.Size(107, 17)
        Me.ChTributos.TabIndex = 2
        Me.ChTributos.Text = "Detalhar Tributos"
        Me.ChTributos.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(152, 13)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(72, 17)
        Me.RadioButton1.TabIndex = 1
        Me.RadioButton1.Text = "Resumida"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RaDetalhada
        '
        Me.RaDetalhada.AutoSize = True
        Me.RaDetalhada.Checked = True
        Me.RaDetalhada.Location = New System.Drawing.Point(58, 13)
        Me.RaDetalhada.Name = "RaDetalhada"
        Me.RaDetalhada.Size = New System.Drawing.Size(74, 17)
        Me.RaDetalhada.TabIndex = 0
        Me.RaDetalhada.TabStop = True
        Me.RaDetalhada.Text = "Detalhada"
        Me.RaDetalhada.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.ico_imprimir
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(248, 379)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(149, 29)
        Me.Button5.TabIndex = 138
        Me.Button5.Text = "Imprimir Petição"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(93, 379)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(149, 29)
        Me.Button3.TabIndex = 137
        Me.Button3.Text = "Imprimir Certidão"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtExercicioFin)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TxtExercicioIni)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CmbSistema)
        Me.GroupBox1.Controls.Add(Me.TxtDataFin)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtDataIni)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(776, 68)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TxtExercicioFin
        '
        Me.TxtExercicioFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioFin.Location = New System.Drawing.Point(553, 31)
        Me.TxtExercicioFin.MaxLength = 10
        Me.TxtExercicioFin.Name = "TxtExercicioFin"
        Me.TxtExercicioFin.Size = New System.Drawing.Size(46, 24)
        Me.TxtExercicioFin.TabIndex = 4
        Me.TxtExercicioFin.Text = "9999"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(550, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 16)
        Me.Label5.TabIndex = 51
        Me.Label5.Text = "Exercício Final"
        '
        'TxtExercicioIni
        '
        Me.TxtExercicioIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicioIni.Location = New System.Drawing.Point(440, 31)
        Me.TxtExercicioIni.MaxLength = 10
        Me.TxtExercicioIni.Name = "TxtExercicioIni"
        Me.TxtExercicioIni.Size = New System.Drawing.Size(46, 24)
        Me.TxtExercicioIni.TabIndex = 3
        Me.TxtExercicioIni.Text = "9999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(437, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Exercício Inicial"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(219, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(222, 31)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(207, 24)
        Me.CmbSistema.TabIndex = 2
        '
        'TxtDataFin
        '
        Me.TxtDataFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataFin.Location = New System.Drawing.Point(131, 31)
        Me.TxtDataFin.MaxLength = 10
        Me.TxtDataFin.Name = "TxtDataFin"
        Me.TxtDataFin.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataFin.TabIndex = 1
        Me.TxtDataFin.Text = "99/99/9999"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(98, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 16)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "até"
        '
        'TxtDataIni
        '
        Me.TxtDataIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDataIni.Location = New System.Drawing.Point(7, 31)
        Me.TxtDataIni.MaxLength = 10
        Me.TxtDataIni.Name = "TxtDataIni"
        Me.TxtDataIni.Size = New System.Drawing.Size(85, 24)
        Me.TxtDataIni.TabIndex = 0
        Me.TxtDataIni.Text = "99/99/9999"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Emitidas no período de"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(720, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 5
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.detalhar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(559, 379)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(149, 30)
        Me.Button4.TabIndex = 140
        Me.Button4.Text = "Detalhar Geração"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DtGrid)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(777, 250)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.AllowUserToResizeColumns = False
        Me.DtGrid.AllowUserToResizeRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(6, 15)
        Me.DtGrid.MultiSelect = False
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(765, 228)
        Me.DtGrid.TabIndex = 35
        '
        'GrDetalhamento
        '
        Me.GrDetalhamento.Controls.Add(Me.Button2)
        Me.GrDetalhamento.Controls.Add(Me.lbldescricao)
        Me.GrDetalhamento.Controls.Add(Me.DtGrid1)
        Me.GrDetalhamento.Location = New System.Drawing.Point(300, 1000)
        Me.GrDetalhamento.Name = "GrDetalhamento"
        Me.GrDetalhamento.Size = New System.Drawing.Size(793, 419)
        Me.GrDetalhamento.TabIndex = 137
        Me.GrDetalhamento.TabStop = False
        Me.GrDetalhamento.Text = "Detalhamento"
        Me.GrDetalhamento.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.detalhar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(685, 381)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(98, 30)
        Me.Button2.TabIndex = 137
        Me.Button2.Text = "Voltar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lbldescricao
        '
        Me.lbldescricao.AutoSize = True
        Me.lbldescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldescricao.Location = New System.Drawing.Point(5, 20)
        Me.lbldescricao.Name = "lbldescricao"
        Me.lbldescricao.Size = New System.Drawing.Size(63, 20)
        Me.lbldescricao.TabIndex = 37
        Me.lbldescricao.Text = "Label4"
        '
        'DtGrid1
        '
        Me.DtGrid1.AllowUserToAddRows = False
        Me.DtGrid1.AllowUserToDeleteRows = False
        Me.DtGrid1.AllowUserToResizeColumns = False
        Me.DtGrid1.AllowUserToResizeRows = False
        Me.DtGrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DtGrid1.Location = New System.Drawing.Point(6, 57)
        Me.DtGrid1.MultiSelect = False
        Me.DtGrid1.Name = "DtGrid1"
        Me.DtGrid1.ReadOnly = True
        Me.DtGrid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid1.Size = New System.Drawing.Size(778, 313)
        Me.DtGrid1.TabIndex = 36
        '
        'FrmConsultaCertidaoDivida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 424)
        Me.Controls.Add(Me.GrDetalhamento)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsultaCertidaoDivida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta de Certidão de Divida"
        Me.FrameConfirma.ResumeLayout(False)
        Me.GrRelExecucoes.ResumeLayout(False)
        Me.GrRelExecucoes.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrDetalhamento.ResumeLayout(False)
        Me.GrDetalhamento.PerformLayout()
        CType(Me.DtGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
