<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaNotificacao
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
        Me.GrDetalhamento = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lbldescricao = New System.Windows.Forms.Label()
        Me.DtGrid1 = New System.Windows.Forms.DataGridView()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ChDebitos = New System.Windows.Forms.CheckBox()
        Me.ChRGCPF = New System.Windows.Forms.CheckBox()
        Me.ChGuiaPagamento = New System.Windows.Forms.CheckBox()
        Me.ChDetTributo = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ChAssinatura = New System.Windows.Forms.CheckBox()
        Me.RaAssUsuario = New System.Windows.Forms.RadioButton()
        Me.RaAssJuridico = New System.Windows.Forms.RadioButton()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.ChCorreios = New System.Windows.Forms.RadioButton()
        Me.ChProtocolo = New System.Windows.Forms.RadioButton()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtDataFin = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtDataIni = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtQtd = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtValorOriginal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.ChLogradouro = New System.Windows.Forms.CheckBox()
        Me.GrDetalhamento.SuspendLayout()
        CType(Me.DtGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrameConfirma.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GrDetalhamento
        '
        Me.GrDetalhamento.Controls.Add(Me.Button2)
        Me.GrDetalhamento.Controls.Add(Me.lbldescricao)
        Me.GrDetalhamento.Controls.Add(Me.DtGrid1)
        Me.GrDetalhamento.Location = New System.Drawing.Point(80, 700)
        Me.GrDetalhamento.Name = "GrDetalhamento"
        Me.GrDetalhamento.Size = New System.Drawing.Size(809, 463)
        Me.GrDetalhamento.TabIndex = 139
        Me.GrDetalhamento.TabStop = False
        Me.GrDetalhamento.Text = "Detalhamento"
        Me.GrDetalhamento.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.detalhar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(686, 407)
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
        Me.DtGrid1.Size = New System.Drawing.Size(778, 339)
        Me.DtGrid1.TabIndex = 36
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.ChLogradouro)
        Me.FrameConfirma.Controls.Add(Me.GroupBox5)
        Me.FrameConfirma.Controls.Add(Me.GroupBox4)
        Me.FrameConfirma.Controls.Add(Me.Button6)
        Me.FrameConfirma.Controls.Add(Me.Button5)
        Me.FrameConfirma.Controls.Add(Me.GroupBox3)
        Me.FrameConfirma.Controls.Add(Me.Button3)
        Me.FrameConfirma.Controls.Add(Me.GroupBox1)
        Me.FrameConfirma.Controls.Add(Me.Button4)
        Me.FrameConfirma.Controls.Add(Me.GroupBox2)
        Me.FrameConfirma.CornerRadius = 20
        Me.FrameConfirma.Corners = CType(6, BlueActivity.Controls.Corner)
        Me.FrameConfirma.Gradient = True
        Me.FrameConfirma.GradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.FrameConfirma.GradientOffset = 1.0!
        Me.FrameConfirma.GradientSize = New System.Drawing.Size(0, 0)
        Me.FrameConfirma.GradientWrapMode = System.Drawing.Drawing2D.WrapMode.Tile
        Me.FrameConfirma.Grayscale = False
        Me.FrameConfirma.Image = My.Resources.Resources.pesquisar
        Me.FrameConfirma.ImageAlpha = 80
        Me.FrameConfirma.ImagePadding = New System.Windows.Forms.Padding(0, 0, -15, -10)
        Me.FrameConfirma.ImagePosition = CType(4, BlueActivity.Controls.ImagePosition)
        Me.FrameConfirma.ImageSize = New System.Drawing.Size(48, 48)
        Me.FrameConfirma.Location = New System.Drawing.Point(-5, 1)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(809, 473)
        Me.FrameConfirma.TabIndex = 151
        '
        'ColorWithAlpha1
        '
        Me.ColorWithAlpha1.Alpha = 255
        Me.ColorWithAlpha1.Color = System.Drawing.Color.CornflowerBlue
        Me.ColorWithAlpha1.Parent = Me.FrameConfirma
        '
        'ColorWithAlpha2
        '
        Me.ColorWithAlpha2.Alpha = 255
        Me.ColorWithAlpha2.Color = System.Drawing.Color.White
        Me.ColorWithAlpha2.Parent = Me.FrameConfirma
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ChDebitos)
        Me.GroupBox5.Controls.Add(Me.ChRGCPF)
        Me.GroupBox5.Controls.Add(Me.ChGuiaPagamento)
        Me.GroupBox5.Controls.Add(Me.ChDetTributo)
        Me.GroupBox5.Location = New System.Drawing.Point(562, 326)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(224, 94)
        Me.GroupBox5.TabIndex = 146
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Opções"
        '
        'ChDebitos
        '
        Me.ChDebitos.AutoSize = True
        Me.ChDebitos.Location = New System.Drawing.Point(25, 77)
        Me.ChDebitos.Name = "ChDebitos"
        Me.ChDebitos.Size = New System.Drawing.Size(159, 17)
        Me.ChDebitos.TabIndex = 146
        Me.ChDebitos.Text = "Ocultar Débitos no Relatório"
        Me.ChDebitos.UseVisualStyleBackColor = True
        '
        'ChRGCPF
        '
        Me.ChRGCPF.AutoSize = True
        Me.ChRGCPF.Checked = True
        Me.ChRGCPF.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChRGCPF.Location = New System.Drawing.Point(25, 57)
        Me.ChRGCPF.Name = "ChRGCPF"
        Me.ChRGCPF.Size = New System.Drawing.Size(196, 17)
        Me.ChRGCPF.TabIndex = 145
        Me.ChRGCPF.Text = "Mostrar RG/CPF/CNPJ Contribuinte"
        Me.ChRGCPF.UseVisualStyleBackColor = True
        '
        'ChGuiaPagamento
        '
        Me.ChGuiaPagamento.AutoSize = True
        Me.ChGuiaPagamento.Location = New System.Drawing.Point(25, 17)
        Me.ChGuiaPagamento.Name = "ChGuiaPagamento"
        Me.ChGuiaPagamento.Size = New System.Drawing.Size(199, 17)
        Me.ChGuiaPagamento.TabIndex = 138
        Me.ChGuiaPagamento.Text = "Gerar Guia de Pagamento em Anexo"
        Me.ChGuiaPagamento.UseVisualStyleBackColor = True
        '
        'ChDetTributo
        '
        Me.ChDetTributo.AutoSize = True
        Me.ChDetTributo.Location = New System.Drawing.Point(25, 37)
        Me.ChDetTributo.Name = "ChDetTributo"
        Me.ChDetTributo.Size = New System.Drawing.Size(191, 17)
        Me.ChDetTributo.TabIndex = 144
        Me.ChDetTributo.Text = "Imprimir Detalhamento dos Tributos"
        Me.ChDetTributo.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ChAssinatura)
        Me.GroupBox4.Controls.Add(Me.RaAssUsuario)
        Me.GroupBox4.Controls.Add(Me.RaAssJuridico)
        Me.GroupBox4.Location = New System.Drawing.Point(289, 326)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(224, 76)
        Me.GroupBox4.TabIndex = 145
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Assinatura"
        '
        'ChAssinatura
        '
        Me.ChAssinatura.AutoSize = True
        Me.ChAssinatura.Location = New System.Drawing.Point(6, 56)
        Me.ChAssinatura.Name = "ChAssinatura"
        Me.ChAssinatura.Size = New System.Drawing.Size(132, 17)
        Me.ChAssinatura.TabIndex = 139
        Me.ChAssinatura.Text = "Assinatura Digitalizada"
        Me.ChAssinatura.UseVisualStyleBackColor = True
        '
        'RaAssUsuario
        '
        Me.RaAssUsuario.AutoSize = True
        Me.RaAssUsuario.Location = New System.Drawing.Point(6, 36)
        Me.RaAssUsuario.Name = "RaAssUsuario"
        Me.RaAssUsuario.Size = New System.Drawing.Size(105, 17)
        Me.RaAssUsuario.TabIndex = 2
        Me.RaAssUsuario.Text = "Usuário Geração"
        Me.RaAssUsuario.UseVisualStyleBackColor = True
        '
        'RaAssJuridico
        '
        Me.RaAssJuridico.AutoSize = True
        Me.RaAssJuridico.Checked = True
        Me.RaAssJuridico.Location = New System.Drawing.Point(6, 16)
        Me.RaAssJuridico.Name = "RaAssJuridico"
        Me.RaAssJuridico.Size = New System.Drawing.Size(63, 17)
        Me.RaAssJuridico.TabIndex = 1
        Me.RaAssJuridico.TabStop = True
        Me.RaAssJuridico.Text = "Jurídico"
        Me.RaAssJuridico.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.excluir
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(73, 426)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(149, 29)
        Me.Button6.TabIndex = 143
        Me.Button6.Text = "Estorno de Notificação"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.ico_imprimir
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(418, 426)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(149, 29)
        Me.Button5.TabIndex = 142
        Me.Button5.Text = "Imprimir Detalhamento"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton3)
        Me.GroupBox3.Controls.Add(Me.ChCorreios)
        Me.GroupBox3.Controls.Add(Me.ChProtocolo)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 326)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(224, 76)
        Me.GroupBox3.TabIndex = 141
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Protocolo"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(7, 56)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(65, 17)
        Me.RadioButton3.TabIndex = 2
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Nenhum"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'ChCorreios
        '
        Me.ChCorreios.AutoSize = True
        Me.ChCorreios.Location = New System.Drawing.Point(7, 36)
        Me.ChCorreios.Name = "ChCorreios"
        Me.ChCorreios.Size = New System.Drawing.Size(140, 17)
        Me.ChCorreios.TabIndex = 1
        Me.ChCorreios.TabStop = True
        Me.ChCorreios.Text = "Gerar Protocolo Correios"
        Me.ChCorreios.UseVisualStyleBackColor = True
        '
        'ChProtocolo
        '
        Me.ChProtocolo.AutoSize = True
        Me.ChProtocolo.Checked = True
        Me.ChProtocolo.Location = New System.Drawing.Point(7, 16)
        Me.ChProtocolo.Name = "ChProtocolo"
        Me.ChProtocolo.Size = New System.Drawing.Size(180, 17)
        Me.ChProtocolo.TabIndex = 0
        Me.ChProtocolo.TabStop = True
        Me.ChProtocolo.Text = "Gerar Protocolo de Recebimento"
        Me.ChProtocolo.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(591, 426)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(149, 29)
        Me.Button3.TabIndex = 137
        Me.Button3.Text = "Imprimir Notificação"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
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
        Me.Label2.Size = New System.Drawing.Size(148, 16)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Geradas no período de"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(720, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 36)
        Me.Button1.TabIndex = 6
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.detalhar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(246, 426)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(149, 29)
        Me.Button4.TabIndex = 136
        Me.Button4.Text = "Detalhar Geração"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtQtd)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtValorOriginal)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TxtValorCorrigido)
        Me.GroupBox2.Controls.Add(Me.DtGrid)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(777, 236)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.ico_imprimir
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(742, 205)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 29)
        Me.Button7.TabIndex = 149
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 212)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 13)
        Me.Label5.TabIndex = 148
        Me.Label5.Text = "Somatória >>>"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(310, 212)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 147
        Me.Label1.Text = "Qtd.:"
        '
        'TxtQtd
        '
        Me.TxtQtd.Enabled = False
        Me.TxtQtd.Location = New System.Drawing.Point(346, 209)
        Me.TxtQtd.MaxLength = 15
        Me.TxtQtd.Name = "TxtQtd"
        Me.TxtQtd.Size = New System.Drawing.Size(57, 20)
        Me.TxtQtd.TabIndex = 146
        Me.TxtQtd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(410, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(69, 13)
        Me.Label4.TabIndex = 145
        Me.Label4.Text = "Valor Original"
        '
        'TxtValorOriginal
        '
        Me.TxtValorOriginal.Enabled = False
        Me.TxtValorOriginal.Location = New System.Drawing.Point(482, 209)
        Me.TxtValorOriginal.MaxLength = 15
        Me.TxtValorOriginal.Name = "TxtValorOriginal"
        Me.TxtValorOriginal.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorOriginal.TabIndex = 144
        Me.TxtValorOriginal.Text = "0,00"
        Me.TxtValorOriginal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(576, 213)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 143
        Me.Label15.Text = "Valor Corrigido"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.Enabled = False
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(656, 210)
        Me.TxtValorCorrigido.MaxLength = 15
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorCorrigido.TabIndex = 142
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.DtGrid.Size = New System.Drawing.Size(765, 188)
        Me.DtGrid.TabIndex = 35
        '
        'ChLogradouro
        '
        Me.ChLogradouro.AutoSize = True
        Me.ChLogradouro.Location = New System.Drawing.Point(23, 405)
        Me.ChLogradouro.Name = "ChLogradouro"
        Me.ChLogradouro.Size = New System.Drawing.Size(149, 17)
        Me.ChLogradouro.TabIndex = 147
        Me.ChLogradouro.Text = "Impressão por Logradouro"
        Me.ChLogradouro.UseVisualStyleBackColor = True
        '
        'FrmConsultaNotificacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 468)
        Me.Controls.Add(Me.GrDetalhamento)
        Me.Controls.Add(Me.FrameConfirma)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConsultaNotificacao"
        Me.Text = "Consulta Notificações"
        Me.GrDetalhamento.ResumeLayout(False)
        Me.GrDetalhamento.PerformLayout()
        CType(Me.DtGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrameConfirma.ResumeLayout(False)
        Me.FrameConfirma.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtDataFin As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtDataIni As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents GrDetalhamento As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbldescricao As System.Windows.Forms.Label
    Friend WithEvents DtGrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ChGuiaPagamento As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents ChCorreios As System.Windows.Forms.RadioButton
    Friend WithEvents ChProtocolo As System.Windows.Forms.RadioButton
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ChDetTributo As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ChAssinatura As System.Windows.Forms.CheckBox
    Friend WithEvents RaAssUsuario As System.Windows.Forms.RadioButton
    Friend WithEvents RaAssJuridico As System.Windows.Forms.RadioButton
    Friend WithEvents ChRGCPF As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtQtd As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtValorOriginal As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtValorCorrigido As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ChDebitos As System.Windows.Forms.CheckBox
    Friend WithEvents ChLogradouro As System.Windows.Forms.CheckBox
End Class
