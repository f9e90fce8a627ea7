<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFiscalWeb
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFiscalWeb))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnVisualizarAnexo = New System.Windows.Forms.Button()
        Me.btnListar = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.FrameConfirma = New BlueActivity.Controls.AlphaGradientPanel()
        Me.ColorWithAlpha1 = New BlueActivity.Controls.ColorWithAlpha()
        Me.ColorWithAlpha2 = New BlueActivity.Controls.ColorWithAlpha()
        Me.p_liberar = New System.Windows.Forms.Panel()
        Me.txt_empresa = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_liberar = New System.Windows.Forms.TextBox()
        Me.pnlAnexos = New System.Windows.Forms.Panel()
        Me.dtAnexos = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblsolicitacao = New System.Windows.Forms.Label()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.GridAbertura = New System.Windows.Forms.DataGridView()
        Me.id_abertura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.solicitado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cpfcnpj = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nomeraz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblmensagem = New System.Windows.Forms.Label()
        Me.GridInformacoes = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.enviado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.email = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.duvida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.responder = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.panel_resposta = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtResposta = New System.Windows.Forms.TextBox()
        Me.timer_verifica_dados = New System.Windows.Forms.Timer(Me.components)
        Me.FrameConfirma.SuspendLayout()
        Me.p_liberar.SuspendLayout()
        Me.pnlAnexos.SuspendLayout()
        CType(Me.dtAnexos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridAbertura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridInformacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_resposta.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnVisualizarAnexo
        '
        Me.btnVisualizarAnexo.Image = My.Resources.Resources.consultar
        Me.btnVisualizarAnexo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVisualizarAnexo.Location = New System.Drawing.Point(3, 95)
        Me.btnVisualizarAnexo.Name = "btnVisualizarAnexo"
        Me.btnVisualizarAnexo.Size = New System.Drawing.Size(127, 36)
        Me.btnVisualizarAnexo.TabIndex = 119
        Me.btnVisualizarAnexo.Text = "Visualizar Anexo"
        Me.btnVisualizarAnexo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnVisualizarAnexo, "Visualizar Anexo(s)")
        Me.btnVisualizarAnexo.UseVisualStyleBackColor = True
        '
        'btnListar
        '
        Me.btnListar.Image = My.Resources.Resources.consultar
        Me.btnListar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnListar.Location = New System.Drawing.Point(119, 140)
        Me.btnListar.Name = "btnListar"
        Me.btnListar.Size = New System.Drawing.Size(108, 36)
        Me.btnListar.TabIndex = 118
        Me.btnListar.Text = "Anexo(s)"
        Me.btnListar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnListar, "Visualizar Anexo(s)")
        Me.btnListar.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.ico_imprimir
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(6, 140)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(108, 36)
        Me.Button5.TabIndex = 117
        Me.Button5.Text = "Ficha Cadastro"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button5, "Imprimir Ficha de Solicitação de Abertura")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.download
        Me.Button4.Location = New System.Drawing.Point(683, 18)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(48, 36)
        Me.Button4.TabIndex = 5
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button4, "Carrega Solicitações de Abertura de Empresa na Internet")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.icone_email
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(683, 9)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(48, 36)
        Me.Button1.TabIndex = 3
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button1, "Carrega Solicitações de Informações")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(232, 140)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(108, 36)
        Me.Button6.TabIndex = 120
        Me.Button6.Text = "Consultar"
        Me.Button6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button6, "Consulta situação Cadastral na Receita Federal")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Image = My.Resources.Resources.iconLogin
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button7.Location = New System.Drawing.Point(623, 140)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(108, 36)
        Me.Button7.TabIndex = 121
        Me.Button7.Text = "Liberar Acesso"
        Me.Button7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Button7, "Liberar acesso ao site nota eletronica")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'FrameConfirma
        '
        Me.FrameConfirma.BackColor = System.Drawing.Color.Transparent
        Me.FrameConfirma.Border = True
        Me.FrameConfirma.BorderColor = System.Drawing.Color.Black
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha1)
        Me.FrameConfirma.Colors.Add(Me.ColorWithAlpha2)
        Me.FrameConfirma.ContentPadding = New System.Windows.Forms.Padding(10)
        Me.FrameConfirma.Controls.Add(Me.p_liberar)
        Me.FrameConfirma.Controls.Add(Me.pnlAnexos)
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
        Me.FrameConfirma.Location = New System.Drawing.Point(2, 0)
        Me.FrameConfirma.Name = "FrameConfirma"
        Me.FrameConfirma.Rounded = True
        Me.FrameConfirma.Size = New System.Drawing.Size(780, 496)
        Me.FrameConfirma.TabIndex = 2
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
        'p_liberar
        '
        Me.p_liberar.Controls.Add(Me.txt_empresa)
        Me.p_liberar.Controls.Add(Me.Button8)
        Me.p_liberar.Controls.Add(Me.Button9)
        Me.p_liberar.Controls.Add(Me.Label2)
        Me.p_liberar.Controls.Add(Me.txt_liberar)
        Me.p_liberar.Location = New System.Drawing.Point(252, 0)
        Me.p_liberar.Name = "p_liberar"
        Me.p_liberar.Size = New System.Drawing.Size(498, 201)
        Me.p_liberar.TabIndex = 3
        Me.p_liberar.Visible = False
        '
        'txt_empresa
        '
        Me.txt_empresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_empresa.Location = New System.Drawing.Point(7, 27)
        Me.txt_empresa.Name = "txt_empresa"
        Me.txt_empresa.Size = New System.Drawing.Size(481, 22)
        Me.txt_empresa.TabIndex = 4
        Me.txt_empresa.Text = "txt_empresa"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(348, 175)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(67, 20)
        Me.Button8.TabIndex = 3
        Me.Button8.Text = "Cancelar"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(421, 175)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(67, 20)
        Me.Button9.TabIndex = 2
        Me.Button9.Text = "Enviar"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(238, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Liberação de Acesso ao Sistema Nota Eletrônica"
        '
        'txt_liberar
        '
        Me.txt_liberar.Location = New System.Drawing.Point(7, 57)
        Me.txt_liberar.Multiline = True
        Me.txt_liberar.Name = "txt_liberar"
        Me.txt_liberar.Size = New System.Drawing.Size(482, 112)
        Me.txt_liberar.TabIndex = 0
        '
        'pnlAnexos
        '
        Me.pnlAnexos.Controls.Add(Me.dtAnexos)
        Me.pnlAnexos.Controls.Add(Me.btnVisualizarAnexo)
        Me.pnlAnexos.Location = New System.Drawing.Point(252, 496)
        Me.pnlAnexos.Name = "pnlAnexos"
        Me.pnlAnexos.Size = New System.Drawing.Size(320, 135)
        Me.pnlAnexos.TabIndex = 119
        Me.pnlAnexos.Visible = False
        '
        'dtAnexos
        '
        Me.dtAnexos.AllowUserToAddRows = False
        Me.dtAnexos.AllowUserToDeleteRows = False
        Me.dtAnexos.AllowUserToResizeColumns = False
        Me.dtAnexos.AllowUserToResizeRows = False
        Me.dtAnexos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtAnexos.Location = New System.Drawing.Point(3, 3)
        Me.dtAnexos.MultiSelect = False
        Me.dtAnexos.Name = "dtAnexos"
        Me.dtAnexos.ReadOnly = True
        Me.dtAnexos.RowHeadersVisible = False
        Me.dtAnexos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtAnexos.Size = New System.Drawing.Size(314, 86)
        Me.dtAnexos.TabIndex = 119
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(751, 462)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Controls.Add(Me.lblsolicitacao)
        Me.GroupBox3.Controls.Add(Me.btnListar)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.PictureCarregando)
        Me.GroupBox3.Controls.Add(Me.GridAbertura)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 144)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(739, 180)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Solicitação de Abertura Empresa"
        '
        'lblsolicitacao
        '
        Me.lblsolicitacao.AutoSize = True
        Me.lblsolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsolicitacao.Location = New System.Drawing.Point(6, 28)
        Me.lblsolicitacao.Name = "lblsolicitacao"
        Me.lblsolicitacao.Size = New System.Drawing.Size(254, 25)
        Me.lblsolicitacao.TabIndex = 119
        Me.lblsolicitacao.Text = "Verificando Solicitações.."
        Me.lblsolicitacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(331, 18)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 2
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'GridAbertura
        '
        Me.GridAbertura.AllowUserToAddRows = False
        Me.GridAbertura.AllowUserToDeleteRows = False
        Me.GridAbertura.AllowUserToResizeColumns = False
        Me.GridAbertura.AllowUserToResizeRows = False
        Me.GridAbertura.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridAbertura.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id_abertura, Me.solicitado, Me.tipo, Me.cpfcnpj, Me.nomeraz, Me.status})
        Me.GridAbertura.Location = New System.Drawing.Point(6, 56)
        Me.GridAbertura.MultiSelect = False
        Me.GridAbertura.Name = "GridAbertura"
        Me.GridAbertura.RowHeadersVisible = False
        Me.GridAbertura.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridAbertura.Size = New System.Drawing.Size(725, 80)
        Me.GridAbertura.TabIndex = 116
        '
        'id_abertura
        '
        Me.id_abertura.HeaderText = "ID"
        Me.id_abertura.Name = "id_abertura"
        Me.id_abertura.ReadOnly = True
        Me.id_abertura.Width = 50
        '
        'solicitado
        '
        Me.solicitado.HeaderText = "Solicitado"
        Me.solicitado.Name = "solicitado"
        Me.solicitado.ReadOnly = True
        Me.solicitado.Width = 80
        '
        'tipo
        '
        Me.tipo.HeaderText = "Tipo Abertura"
        Me.tipo.Name = "tipo"
        Me.tipo.ReadOnly = True
        '
        'cpfcnpj
        '
        Me.cpfcnpj.HeaderText = "CPF/CNPJ"
        Me.cpfcnpj.Name = "cpfcnpj"
        Me.cpfcnpj.ReadOnly = True
        Me.cpfcnpj.Width = 150
        '
        'nomeraz
        '
        Me.nomeraz.HeaderText = "Nome/Raz. Social"
        Me.nomeraz.Name = "nomeraz"
        Me.nomeraz.ReadOnly = True
        Me.nomeraz.Width = 250
        '
        'status
        '
        Me.status.HeaderText = "Status"
        Me.status.Name = "status"
        Me.status.Width = 70
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblmensagem)
        Me.GroupBox2.Controls.Add(Me.GridInformacoes)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(739, 128)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Solicitação de Informações"
        '
        'lblmensagem
        '
        Me.lblmensagem.AutoSize = True
        Me.lblmensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmensagem.Location = New System.Drawing.Point(6, 17)
        Me.lblmensagem.Name = "lblmensagem"
        Me.lblmensagem.Size = New System.Drawing.Size(250, 25)
        Me.lblmensagem.TabIndex = 116
        Me.lblmensagem.Text = "Verificando Mensagens.."
        Me.lblmensagem.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GridInformacoes
        '
        Me.GridInformacoes.AllowUserToAddRows = False
        Me.GridInformacoes.AllowUserToDeleteRows = False
        Me.GridInformacoes.AllowUserToResizeColumns = False
        Me.GridInformacoes.AllowUserToResizeRows = False
        Me.GridInformacoes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridInformacoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.enviado, Me.nome, Me.email, Me.duvida, Me.responder})
        Me.GridInformacoes.Location = New System.Drawing.Point(6, 47)
        Me.GridInformacoes.MultiSelect = False
        Me.GridInformacoes.Name = "GridInformacoes"
        Me.GridInformacoes.RowHeadersVisible = False
        Me.GridInformacoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridInformacoes.Size = New System.Drawing.Size(725, 76)
        Me.GridInformacoes.TabIndex = 115
        '
        'id
        '
        Me.id.HeaderText = "ID"
        Me.id.Name = "id"
        Me.id.ReadOnly = True
        Me.id.Width = 50
        '
        'enviado
        '
        Me.enviado.HeaderText = "Enviado"
        Me.enviado.Name = "enviado"
        Me.enviado.ReadOnly = True
        Me.enviado.Width = 80
        '
        'nome
        '
        Me.nome.HeaderText = "Nome"
        Me.nome.Name = "nome"
        Me.nome.ReadOnly = True
        Me.nome.Width = 150
        '
        'email
        '
        Me.email.HeaderText = "email"
        Me.email.Name = "email"
        Me.email.ReadOnly = True
        Me.email.Width = 150
        '
        'duvida
        '
        Me.duvida.HeaderText = "Dúvida(s)"
        Me.duvida.Name = "duvida"
        Me.duvida.ReadOnly = True
        Me.duvida.Width = 200
        '
        'responder
        '
        Me.responder.HeaderText = ""
        Me.responder.Name = "responder"
        Me.responder.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.responder.Text = "Responder"
        Me.responder.UseColumnTextForButtonValue = True
        Me.responder.Width = 70
        '
        'panel_resposta
        '
        Me.panel_resposta.Controls.Add(Me.Button3)
        Me.panel_resposta.Controls.Add(Me.Button2)
        Me.panel_resposta.Controls.Add(Me.Label1)
        Me.panel_resposta.Controls.Add(Me.TxtResposta)
        Me.panel_resposta.Location = New System.Drawing.Point(629, 499)
        Me.panel_resposta.Name = "panel_resposta"
        Me.panel_resposta.Size = New System.Drawing.Size(232, 201)
        Me.panel_resposta.TabIndex = 1
        Me.panel_resposta.Visible = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(89, 175)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(67, 20)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "Cancelar"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(162, 175)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(67, 20)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Enviar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Resposta"
        '
        'TxtResposta
        '
        Me.TxtResposta.Location = New System.Drawing.Point(3, 23)
        Me.TxtResposta.Multiline = True
        Me.TxtResposta.Name = "TxtResposta"
        Me.TxtResposta.Size = New System.Drawing.Size(226, 146)
        Me.TxtResposta.TabIndex = 0
        '
        'timer_verifica_dados
        '
        Me.timer_verifica_dados.Interval = 1000
        '
        'FrmFiscalWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 500)
        Me.Controls.Add(Me.FrameConfirma)
        Me.Controls.Add(Me.panel_resposta)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmFiscalWeb"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Painel Administrativo WEB"
        Me.FrameConfirma.ResumeLayout(False)
        Me.p_liberar.ResumeLayout(False)
        Me.p_liberar.PerformLayout()
        Me.pnlAnexos.ResumeLayout(False)
        CType(Me.dtAnexos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridAbertura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridInformacoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_resposta.ResumeLayout(False)
        Me.panel_resposta.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FrameConfirma As BlueActivity.Controls.AlphaGradientPanel
    Friend WithEvents ColorWithAlpha1 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents ColorWithAlpha2 As BlueActivity.Controls.ColorWithAlpha
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GridInformacoes As System.Windows.Forms.DataGridView
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents enviado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nome As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents email As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents duvida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents responder As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents panel_resposta As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtResposta As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GridAbertura As System.Windows.Forms.DataGridView
    Friend WithEvents id_abertura As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents solicitado As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tipo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cpfcnpj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nomeraz As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents btnListar As System.Windows.Forms.Button
    Friend WithEvents pnlAnexos As System.Windows.Forms.Panel
    Friend WithEvents btnVisualizarAnexo As System.Windows.Forms.Button
    Friend WithEvents dtAnexos As System.Windows.Forms.DataGridView
    Friend WithEvents lblmensagem As System.Windows.Forms.Label
    Friend WithEvents lblsolicitacao As System.Windows.Forms.Label
    Friend WithEvents timer_verifica_dados As System.Windows.Forms.Timer
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents p_liberar As System.Windows.Forms.Panel
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_liberar As System.Windows.Forms.TextBox
    Friend WithEvents txt_empresa As System.Windows.Forms.TextBox
End Class
