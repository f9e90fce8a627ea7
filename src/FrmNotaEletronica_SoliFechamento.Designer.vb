<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNotaEletronica_SoliFechamento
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GrRecusar = New System.Windows.Forms.GroupBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.RaEncerrar = New System.Windows.Forms.RadioButton()
        Me.RaReplicar = New System.Windows.Forms.RadioButton()
        Me.TxtWid = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtReplicar = New System.Windows.Forms.TextBox()
        Me.GrupoDetal = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LblDetEmpresa = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtDetValorAtu = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDetVencto = New System.Windows.Forms.TextBox()
        Me.TxtDetValor = New System.Windows.Forms.TextBox()
        Me.TxtDetRef = New System.Windows.Forms.TextBox()
        Me.TxtDetTipo = New System.Windows.Forms.TextBox()
        Me.TxtDetChamado = New System.Windows.Forms.TextBox()
        Me.TxtDetId = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.RaNao = New System.Windows.Forms.RadioButton()
        Me.RaSim = New System.Windows.Forms.RadioButton()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbArrecadacao = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_chamado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.referencia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cpfcnpj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.razaosocial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.TimerInicial = New System.Windows.Forms.Timer(Me.components)
        Me.FrameConfirma.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrRecusar.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrupoDetal.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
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
        Me.FrameConfirma.Controls.Add(Me.PictureCarregando)
        Me.FrameConfirma.Controls.Add(Me.GrRecusar)
        Me.FrameConfirma.Controls.Add(Me.GrupoDetal)
        Me.FrameConfirma.Controls.Add(Me.GroupBox2)
        Me.FrameConfirma.Controls.Add(Me.Label20)
        Me.FrameConfirma.Controls.Add(Me.CmbArrecadacao)
        Me.FrameConfirma.Controls.Add(Me.Button2)
        Me.FrameConfirma.Controls.Add(Me.Button1)
        Me.FrameConfirma.Controls.Add(Me.LblStatus)
        Me.FrameConfirma.Controls.Add(Me.Label4)
        Me.FrameConfirma.Controls.Add(Me.TxtVencimento)
        Me.FrameConfirma.Controls.Add(Me.Label1)
        Me.FrameConfirma.Controls.Add(Me.Label9)
        Me.FrameConfirma.Controls.Add(Me.GridItens)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.Button5)
        Me.FrameConfirma.Controls.Add(Me.ch_sel)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.servidor
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-2, 3)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(865, 465)
        Me.FrameConfirma.TabIndex = 1
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.SystemColors.ButtonHighlight
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(398, 161)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 2
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GrRecusar
        '
        Me.GrRecusar.Controls.Add(Me.Button7)
        Me.GrRecusar.Controls.Add(Me.Button6)
        Me.GrRecusar.Controls.Add(Me.RaEncerrar)
        Me.GrRecusar.Controls.Add(Me.RaReplicar)
        Me.GrRecusar.Controls.Add(Me.TxtWid)
        Me.GrRecusar.Controls.Add(Me.Label13)
        Me.GrRecusar.Controls.Add(Me.DataGridView2)
        Me.GrRecusar.Controls.Add(Me.Label12)
        Me.GrRecusar.Controls.Add(Me.TxtReplicar)
        Me.GrRecusar.Location = New System.Drawing.Point(114, 97)
        Me.GrRecusar.Name = "GrRecusar"
        Me.GrRecusar.Size = New System.Drawing.Size(643, 234)
        Me.GrRecusar.TabIndex = 149
        Me.GrRecusar.TabStop = False
        Me.GrRecusar.Visible = False
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.icone_email
        Me.Button7.Location = New System.Drawing.Point(455, 192)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(89, 38)
        Me.Button7.TabIndex = 156
        Me.Button7.Text = "Enviar"
        Me.Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.voltar_ico
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.Location = New System.Drawing.Point(550, 192)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(87, 37)
        Me.Button6.TabIndex = 155
        Me.Button6.Text = "Voltar"
        Me.Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button6.UseVisualStyleBackColor = True
        '
        'RaEncerrar
        '
        Me.RaEncerrar.AutoSize = True
        Me.RaEncerrar.Location = New System.Drawing.Point(103, 201)
        Me.RaEncerrar.Name = "RaEncerrar"
        Me.RaEncerrar.Size = New System.Drawing.Size(116, 17)
        Me.RaEncerrar.TabIndex = 154
        Me.RaEncerrar.Text = "Encerrar \ Recusar"
        Me.RaEncerrar.UseVisualStyleBackColor = True
        '
        'RaReplicar
        '
        Me.RaReplicar.AutoSize = True
        Me.RaReplicar.Checked = True
        Me.RaReplicar.Location = New System.Drawing.Point(23, 201)
        Me.RaReplicar.Name = "RaReplicar"
        Me.RaReplicar.Size = New System.Drawing.Size(64, 17)
        Me.RaReplicar.TabIndex = 153
        Me.RaReplicar.TabStop = True
        Me.RaReplicar.Text = "Replicar"
        Me.RaReplicar.UseVisualStyleBackColor = True
        '
        'TxtWid
        '
        Me.TxtWid.Location = New System.Drawing.Point(84, 12)
        Me.TxtWid.Name = "TxtWid"
        Me.TxtWid.ReadOnly = True
        Me.TxtWid.Size = New System.Drawing.Size(63, 20)
        Me.TxtWid.TabIndex = 152
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(3, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 16)
        Me.Label13.TabIndex = 151
        Me.Label13.Text = "Réplicas id:"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Location = New System.Drawing.Point(6, 37)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView2.Size = New System.Drawing.Size(631, 79)
        Me.DataGridView2.TabIndex = 150
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(3, 121)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(249, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Réplica - (texto visualizado pelo usuário)"
        '
        'TxtReplicar
        '
        Me.TxtReplicar.Location = New System.Drawing.Point(6, 141)
        Me.TxtReplicar.Multiline = True
        Me.TxtReplicar.Name = "TxtReplicar"
        Me.TxtReplicar.Size = New System.Drawing.Size(631, 47)
        Me.TxtReplicar.TabIndex = 0
        '
        'GrupoDetal
        '
        Me.GrupoDetal.Controls.Add(Me.DataGridView1)
        Me.GrupoDetal.Controls.Add(Me.Button3)
        Me.GrupoDetal.Controls.Add(Me.LblDetEmpresa)
        Me.GrupoDetal.Controls.Add(Me.Label10)
        Me.GrupoDetal.Controls.Add(Me.TxtDetValorAtu)
        Me.GrupoDetal.Controls.Add(Me.Label8)
        Me.GrupoDetal.Controls.Add(Me.Label7)
        Me.GrupoDetal.Controls.Add(Me.Label6)
        Me.GrupoDetal.Controls.Add(Me.Label5)
        Me.GrupoDetal.Controls.Add(Me.Label3)
        Me.GrupoDetal.Controls.Add(Me.Label2)
        Me.GrupoDetal.Controls.Add(Me.TxtDetVencto)
        Me.GrupoDetal.Controls.Add(Me.TxtDetValor)
        Me.GrupoDetal.Controls.Add(Me.TxtDetRef)
        Me.GrupoDetal.Controls.Add(Me.TxtDetTipo)
        Me.GrupoDetal.Controls.Add(Me.TxtDetChamado)
        Me.GrupoDetal.Controls.Add(Me.TxtDetId)
        Me.GrupoDetal.Location = New System.Drawing.Point(841, 54)
        Me.GrupoDetal.Name = "GrupoDetal"
        Me.GrupoDetal.Size = New System.Drawing.Size(833, 411)
        Me.GrupoDetal.TabIndex = 142
        Me.GrupoDetal.TabStop = False
        Me.GrupoDetal.Text = "Detalhamento da Solicitação"
        Me.GrupoDetal.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(9, 102)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(809, 256)
        Me.DataGridView1.TabIndex = 149
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.voltar_ico
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.Location = New System.Drawing.Point(737, 367)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 30)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "Voltar"
        Me.Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LblDetEmpresa
        '
        Me.LblDetEmpresa.AutoSize = True
        Me.LblDetEmpresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDetEmpresa.Location = New System.Drawing.Point(7, 26)
        Me.LblDetEmpresa.Name = "LblDetEmpresa"
        Me.LblDetEmpresa.Size = New System.Drawing.Size(138, 20)
        Me.LblDetEmpresa.TabIndex = 14
        Me.LblDetEmpresa.Text = "Nome Prestador"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(735, 58)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Valor Atualizado"
        '
        'TxtDetValorAtu
        '
        Me.TxtDetValorAtu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetValorAtu.Location = New System.Drawing.Point(724, 74)
        Me.TxtDetValorAtu.Name = "TxtDetValorAtu"
        Me.TxtDetValorAtu.ReadOnly = True
        Me.TxtDetValorAtu.Size = New System.Drawing.Size(94, 22)
        Me.TxtDetValorAtu.TabIndex = 12
        Me.TxtDetValorAtu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(649, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Vencimento"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(580, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Valor"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(422, 58)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Referência"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(179, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Tipo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(74, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Dt. Solicitação"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "ID"
        '
        'TxtDetVencto
        '
        Me.TxtDetVencto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetVencto.Location = New System.Drawing.Point(618, 74)
        Me.TxtDetVencto.Name = "TxtDetVencto"
        Me.TxtDetVencto.ReadOnly = True
        Me.TxtDetVencto.Size = New System.Drawing.Size(94, 22)
        Me.TxtDetVencto.TabIndex = 5
        '
        'TxtDetValor
        '
        Me.TxtDetValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetValor.Location = New System.Drawing.Point(514, 74)
        Me.TxtDetValor.Name = "TxtDetValor"
        Me.TxtDetValor.ReadOnly = True
        Me.TxtDetValor.Size = New System.Drawing.Size(94, 22)
        Me.TxtDetValor.TabIndex = 4
        Me.TxtDetValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtDetRef
        '
        Me.TxtDetRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetRef.Location = New System.Drawing.Point(425, 74)
        Me.TxtDetRef.Name = "TxtDetRef"
        Me.TxtDetRef.ReadOnly = True
        Me.TxtDetRef.Size = New System.Drawing.Size(78, 22)
        Me.TxtDetRef.TabIndex = 3
        '
        'TxtDetTipo
        '
        Me.TxtDetTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetTipo.Location = New System.Drawing.Point(182, 74)
        Me.TxtDetTipo.Name = "TxtDetTipo"
        Me.TxtDetTipo.ReadOnly = True
        Me.TxtDetTipo.Size = New System.Drawing.Size(232, 22)
        Me.TxtDetTipo.TabIndex = 2
        '
        'TxtDetChamado
        '
        Me.TxtDetChamado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetChamado.Location = New System.Drawing.Point(77, 74)
        Me.TxtDetChamado.Name = "TxtDetChamado"
        Me.TxtDetChamado.ReadOnly = True
        Me.TxtDetChamado.Size = New System.Drawing.Size(94, 22)
        Me.TxtDetChamado.TabIndex = 1
        '
        'TxtDetId
        '
        Me.TxtDetId.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDetId.Location = New System.Drawing.Point(9, 74)
        Me.TxtDetId.Name = "TxtDetId"
        Me.TxtDetId.ReadOnly = True
        Me.TxtDetId.Size = New System.Drawing.Size(56, 22)
        Me.TxtDetId.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.RaNao)
        Me.GroupBox2.Controls.Add(Me.RaSim)
        Me.GroupBox2.Controls.Add(Me.ChCorrecao)
        Me.GroupBox2.Controls.Add(Me.ChMulta)
        Me.GroupBox2.Controls.Add(Me.ChJuros)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 372)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(828, 35)
        Me.GroupBox2.TabIndex = 147
        Me.GroupBox2.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(288, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(123, 16)
        Me.Label11.TabIndex = 147
        Me.Label11.Text = "Cobrar Expediente:"
        '
        'RaNao
        '
        Me.RaNao.AutoSize = True
        Me.RaNao.Checked = True
        Me.RaNao.Location = New System.Drawing.Point(462, 12)
        Me.RaNao.Name = "RaNao"
        Me.RaNao.Size = New System.Drawing.Size(45, 17)
        Me.RaNao.TabIndex = 1
        Me.RaNao.TabStop = True
        Me.RaNao.Text = "Não"
        Me.RaNao.UseVisualStyleBackColor = True
        '
        'RaSim
        '
        Me.RaSim.AutoSize = True
        Me.RaSim.Location = New System.Drawing.Point(414, 12)
        Me.RaSim.Name = "RaSim"
        Me.RaSim.Size = New System.Drawing.Size(42, 17)
        Me.RaSim.TabIndex = 0
        Me.RaSim.Text = "Sim"
        Me.RaSim.UseVisualStyleBackColor = True
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCorrecao.Location = New System.Drawing.Point(26, 13)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 138
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMulta.Location = New System.Drawing.Point(112, 13)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.Size = New System.Drawing.Size(52, 17)
        Me.ChMulta.TabIndex = 139
        Me.ChMulta.Text = "Multa"
        Me.ChMulta.UseVisualStyleBackColor = True
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(191, 13)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 140
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(289, 355)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(140, 16)
        Me.Label20.TabIndex = 146
        Me.Label20.Text = "Tipo de Arrecadação:"
        '
        'CmbArrecadacao
        '
        Me.CmbArrecadacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbArrecadacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbArrecadacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbArrecadacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbArrecadacao.FormattingEnabled = True
        Me.CmbArrecadacao.Location = New System.Drawing.Point(432, 348)
        Me.CmbArrecadacao.Name = "CmbArrecadacao"
        Me.CmbArrecadacao.Size = New System.Drawing.Size(416, 24)
        Me.CmbArrecadacao.TabIndex = 145
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.detalhar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.Location = New System.Drawing.Point(312, 412)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(123, 37)
        Me.Button2.TabIndex = 141
        Me.Button2.Text = "Detalhar Seleção"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.ico_Calculo
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.Location = New System.Drawing.Point(186, 412)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(123, 37)
        Me.Button1.TabIndex = 137
        Me.Button1.Text = "Recalcular Guias"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStatus.ForeColor = System.Drawing.Color.White
        Me.LblStatus.Location = New System.Drawing.Point(61, 46)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(133, 16)
        Me.LblStatus.TabIndex = 134
        Me.LblStatus.Text = "Verificando Conexão"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 133
        Me.Label4.Text = "Status:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(163, 349)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 135
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 354)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 16)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Guias Atualizadas até:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(225, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(423, 20)
        Me.Label9.TabIndex = 132
        Me.Label9.Text = "Solicitações de Encerramento WEB - Guias\Boletos"
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.id, Me.data_chamado, Me.tipo, Me.referencia, Me.valor, Me.vencimento, Me.corrigido, Me.cpfcnpj, Me.razaosocial, Me.status})
        Me.GridItens.Location = New System.Drawing.Point(17, 67)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(830, 264)
        Me.GridItens.TabIndex = 131
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'id
        '
        Me.id.HeaderText = "ID"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Width = 35
        '
        'data_chamado
        '
        Me.data_chamado.HeaderText = "Data Chamado"
        Me.data_chamado.Name = "data_chamado"
        Me.data_chamado.ReadOnly = True
        Me.data_chamado.Width = 110
        '
        'tipo
        '
        Me.tipo.HeaderText = "Tipo"
        Me.tipo.Name = "tipo"
        Me.tipo.ReadOnly = True
        '
        'referencia
        '
        Me.referencia.HeaderText = "Referência"
        Me.referencia.Name = "referencia"
        Me.referencia.ReadOnly = True
        Me.referencia.Width = 70
        '
        'valor
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle1
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        '
        'corrigido
        '
        Me.corrigido.HeaderText = "Valor Corrigido"
        Me.corrigido.Name = "corrigido"
        Me.corrigido.ReadOnly = True
        '
        'cpfcnpj
        '
        Me.cpfcnpj.HeaderText = "Cpf / Cnpj"
        Me.cpfcnpj.Name = "cpfcnpj"
        Me.cpfcnpj.ReadOnly = True
        Me.cpfcnpj.Width = 130
        '
        'razaosocial
        '
        Me.razaosocial.HeaderText = "Nome / Razão Social"
        Me.razaosocial.Name = "razaosocial"
        Me.razaosocial.ReadOnly = True
        Me.razaosocial.Width = 350
        '
        'status
        '
        Me.status.HeaderText = "Status"
        Me.status.Name = "status"
        Me.status.ReadOnly = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.incluir_off1
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.Location = New System.Drawing.Point(567, 412)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(123, 37)
        Me.Button4.TabIndex = 143
        Me.Button4.Text = "Gerar Guia(s) Iss"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.cancelar4
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.Location = New System.Drawing.Point(438, 412)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(123, 37)
        Me.Button5.TabIndex = 144
        Me.Button5.Text = "Replicar\Cancelar"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Checked = True
        Me.ch_sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_sel.Location = New System.Drawing.Point(20, 335)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(44, 17)
        Me.ch_sel.TabIndex = 148
        Me.ch_sel.Text = "Sel."
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'FrmNotaEletronica_SoliFechamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(864, 485)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmNotaEletronica_SoliFechamento"
        Me.Text = "Movimentação - Solicitação de Fechamento"
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrRecusar.ResumeLayout(False)
        Me.GrRecusar.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrupoDetal.ResumeLayout(False)
        Me.GrupoDetal.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TimerInicial As System.Windows.Forms.Timer
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TxtVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChJuros As System.Windows.Forms.CheckBox
    Friend WithEvents ChMulta As System.Windows.Forms.CheckBox
    Friend WithEvents ChCorrecao As System.Windows.Forms.CheckBox
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_chamado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents referencia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vencimento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents corrigido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cpfcnpj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents razaosocial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GrupoDetal As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDetVencto As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetValor As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetRef As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetTipo As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetChamado As System.Windows.Forms.TextBox
    Friend WithEvents TxtDetId As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtDetValorAtu As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblDetEmpresa As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RaNao As System.Windows.Forms.RadioButton
    Friend WithEvents RaSim As System.Windows.Forms.RadioButton
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CmbArrecadacao As System.Windows.Forms.ComboBox
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents GrRecusar As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtReplicar As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TxtWid As System.Windows.Forms.TextBox
    Friend WithEvents RaEncerrar As System.Windows.Forms.RadioButton
    Friend WithEvents RaReplicar As System.Windows.Forms.RadioButton
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
End Class
