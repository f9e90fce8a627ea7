Partial Class FrmItbi
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmItbi))
        Me.Frame = New System.Windows.Forms.Panel()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtAliquotaInstrumento = New System.Windows.Forms.TextBox()
        Me.TxtIncra = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtValorVenal_Instrumento = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TxtValorVenal = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtHectares = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TxtAlqueires = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.TxtNumero_Guia = New System.Windows.Forms.TextBox()
        Me.TxtDados_Imovel = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TxtMatricula = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.CmbCartorio = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TxtValor_Corretagem = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmbContribuinte_Corretor = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.R_Corretagem_2 = New System.Windows.Forms.RadioButton()
        Me.R_Corretagem_1 = New System.Windows.Forms.RadioButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.R_totalidade_2 = New System.Windows.Forms.RadioButton()
        Me.R_totalidade_1 = New System.Windows.Forms.RadioButton()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.R_TipoInstru_2 = New System.Windows.Forms.RadioButton()
        Me.R_TipoInstru_1 = New System.Windows.Forms.RadioButton()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtAliquotaNaoFinanciado = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtAliquotaFinanciado = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtData_Transacao = New System.Windows.Forms.DateTimePicker()
        Me.CmbTipo_Financiamento = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtValor_Recolher = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtValor_Proporcional = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtValor_Financiado = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValor_Transacao = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtCidade_Comprador = New System.Windows.Forms.TextBox()
        Me.TxtUf_Comprador = New System.Windows.Forms.TextBox()
        Me.TxtEmail_Comprador = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtTelefone_Comprador = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtEndereco_Comprador = New System.Windows.Forms.TextBox()
        Me.TxtCep_Comprador = New System.Windows.Forms.MaskedTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtBairro_Comprador = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtComplemento_Comprador = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtNumero_Comprador = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbContribuinte_Comprador = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte_Comprador = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbTipo_Itbi = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtCidade = New System.Windows.Forms.TextBox()
        Me.TxtUF = New System.Windows.Forms.TextBox()
        Me.TxtEndereco = New System.Windows.Forms.TextBox()
        Me.TxtCep = New System.Windows.Forms.MaskedTextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtComplemento = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CmbNatureza_Transacao = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtConsGuia = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.CmbContribuinteCons = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DtGrid = New System.Windows.Forms.DataGridView()
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Frame.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolBotoes.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.GroupBox9)
        Me.Frame.Controls.Add(Me.GroupBox8)
        Me.Frame.Controls.Add(Me.GroupBox7)
        Me.Frame.Controls.Add(Me.GroupBox6)
        Me.Frame.Controls.Add(Me.GroupBox5)
        Me.Frame.Controls.Add(Me.GroupBox4)
        Me.Frame.Controls.Add(Me.GroupBox3)
        Me.Frame.Controls.Add(Me.GroupBox2)
        Me.Frame.Controls.Add(Me.CmbTipo_Itbi)
        Me.Frame.Controls.Add(Me.Label11)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Location = New System.Drawing.Point(3, 3)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(654, 884)
        Me.Frame.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label46)
        Me.GroupBox9.Controls.Add(Me.TxtAliquotaInstrumento)
        Me.GroupBox9.Controls.Add(Me.TxtIncra)
        Me.GroupBox9.Controls.Add(Me.Label39)
        Me.GroupBox9.Controls.Add(Me.TxtValorVenal_Instrumento)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Controls.Add(Me.TxtValorVenal)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.TxtHectares)
        Me.GroupBox9.Controls.Add(Me.Label37)
        Me.GroupBox9.Controls.Add(Me.TxtAlqueires)
        Me.GroupBox9.Controls.Add(Me.Label38)
        Me.GroupBox9.Location = New System.Drawing.Point(3, 422)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(644, 56)
        Me.GroupBox9.TabIndex = 8
        Me.GroupBox9.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(511, 9)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(49, 16)
        Me.Label46.TabIndex = 86
        Me.Label46.Text = "Aliq. %"
        '
        'TxtAliquotaInstrumento
        '
        Me.TxtAliquotaInstrumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAliquotaInstrumento.Location = New System.Drawing.Point(505, 29)
        Me.TxtAliquotaInstrumento.MaxLength = 15
        Me.TxtAliquotaInstrumento.Name = "TxtAliquotaInstrumento"
        Me.TxtAliquotaInstrumento.Size = New System.Drawing.Size(48, 24)
        Me.TxtAliquotaInstrumento.TabIndex = 14
        Me.TxtAliquotaInstrumento.Text = "0,00"
        Me.TxtAliquotaInstrumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtIncra
        '
        Me.TxtIncra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIncra.Location = New System.Drawing.Point(220, 29)
        Me.TxtIncra.MaxLength = 50
        Me.TxtIncra.Name = "TxtIncra"
        Me.TxtIncra.Size = New System.Drawing.Size(93, 24)
        Me.TxtIncra.TabIndex = 11
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(217, 9)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(37, 16)
        Me.Label39.TabIndex = 84
        Me.Label39.Text = "Incra"
        '
        'TxtValorVenal_Instrumento
        '
        Me.TxtValorVenal_Instrumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorVenal_Instrumento.Location = New System.Drawing.Point(479, 29)
        Me.TxtValorVenal_Instrumento.MaxLength = 15
        Me.TxtValorVenal_Instrumento.Name = "TxtValorVenal_Instrumento"
        Me.TxtValorVenal_Instrumento.Size = New System.Drawing.Size(101, 24)
        Me.TxtValorVenal_Instrumento.TabIndex = 13
        Me.TxtValorVenal_Instrumento.Text = "0,00"
        Me.TxtValorVenal_Instrumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtValorVenal_Instrumento.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(434, 9)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(149, 16)
        Me.Label28.TabIndex = 42
        Me.Label28.Text = "Valor Venal Instrumento"
        Me.Label28.Visible = False
        '
        'TxtValorVenal
        '
        Me.TxtValorVenal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorVenal.Location = New System.Drawing.Point(320, 29)
        Me.TxtValorVenal.MaxLength = 15
        Me.TxtValorVenal.Name = "TxtValorVenal"
        Me.TxtValorVenal.Size = New System.Drawing.Size(101, 24)
        Me.TxtValorVenal.TabIndex = 12
        Me.TxtValorVenal.Text = "0,00"
        Me.TxtValorVenal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(348, 9)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 16)
        Me.Label29.TabIndex = 40
        Me.Label29.Text = "Valor Venal"
        '
        'TxtHectares
        '
        Me.TxtHectares.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHectares.Location = New System.Drawing.Point(113, 29)
        Me.TxtHectares.MaxLength = 15
        Me.TxtHectares.Name = "TxtHectares"
        Me.TxtHectares.Size = New System.Drawing.Size(101, 24)
        Me.TxtHectares.TabIndex = 10
        Me.TxtHectares.Text = "0,000000"
        Me.TxtHectares.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(122, 9)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(95, 16)
        Me.Label37.TabIndex = 38
        Me.Label37.Text = "Área Hectares"
        '
        'TxtAlqueires
        '
        Me.TxtAlqueires.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAlqueires.Location = New System.Drawing.Point(7, 29)
        Me.TxtAlqueires.MaxLength = 15
        Me.TxtAlqueires.Name = "TxtAlqueires"
        Me.TxtAlqueires.Size = New System.Drawing.Size(101, 24)
        Me.TxtAlqueires.TabIndex = 9
        Me.TxtAlqueires.Text = "0,000000"
        Me.TxtAlqueires.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(14, 9)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(97, 16)
        Me.Label38.TabIndex = 36
        Me.Label38.Text = "Área Alqueires"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TxtNumero_Guia)
        Me.GroupBox8.Controls.Add(Me.TxtDados_Imovel)
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.Location = New System.Drawing.Point(2, 808)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(645, 70)
        Me.GroupBox8.TabIndex = 43
        Me.GroupBox8.TabStop = False
        '
        'TxtNumero_Guia
        '
        Me.TxtNumero_Guia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero_Guia.Location = New System.Drawing.Point(273, 9)
        Me.TxtNumero_Guia.Name = "TxtNumero_Guia"
        Me.TxtNumero_Guia.Size = New System.Drawing.Size(65, 20)
        Me.TxtNumero_Guia.TabIndex = 42
        Me.TxtNumero_Guia.Visible = False
        '
        'TxtDados_Imovel
        '
        Me.TxtDados_Imovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDados_Imovel.Location = New System.Drawing.Point(12, 30)
        Me.TxtDados_Imovel.Multiline = True
        Me.TxtDados_Imovel.Name = "TxtDados_Imovel"
        Me.TxtDados_Imovel.Size = New System.Drawing.Size(622, 34)
        Me.TxtDados_Imovel.TabIndex = 35
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(9, 11)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(171, 16)
        Me.Label27.TabIndex = 41
        Me.Label27.Text = "Dados Relativos ao Imóvel"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.TxtMatricula)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.CmbCartorio)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 738)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(645, 70)
        Me.GroupBox7.TabIndex = 32
        Me.GroupBox7.TabStop = False
        '
        'TxtMatricula
        '
        Me.TxtMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMatricula.Location = New System.Drawing.Point(352, 43)
        Me.TxtMatricula.MaxLength = 20
        Me.TxtMatricula.Name = "TxtMatricula"
        Me.TxtMatricula.Size = New System.Drawing.Size(124, 24)
        Me.TxtMatricula.TabIndex = 34
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(9, 46)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(339, 16)
        Me.Label26.TabIndex = 41
        Me.Label26.Text = "Matrícula/Transcrição do Cartório de registro de Imóvel:"
        '
        'CmbCartorio
        '
        Me.CmbCartorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCartorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCartorio.FormattingEnabled = True
        Me.CmbCartorio.Items.AddRange(New Object() {"1 - Imóvel com lançamento de IPTU", "2 - Imóvel com lançamento de Incra"})
        Me.CmbCartorio.Location = New System.Drawing.Point(210, 13)
        Me.CmbCartorio.Name = "CmbCartorio"
        Me.CmbCartorio.Size = New System.Drawing.Size(425, 24)
        Me.CmbCartorio.TabIndex = 33
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(9, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(193, 16)
        Me.Label25.TabIndex = 40
        Me.Label25.Text = "Cartório de Registro de Imóvel:"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TxtValor_Corretagem)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.CmbContribuinte_Corretor)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.R_Corretagem_2)
        Me.GroupBox6.Controls.Add(Me.R_Corretagem_1)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 653)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(645, 86)
        Me.GroupBox6.TabIndex = 26
        Me.GroupBox6.TabStop = False
        '
        'TxtValor_Corretagem
        '
        Me.TxtValor_Corretagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor_Corretagem.Location = New System.Drawing.Point(532, 56)
        Me.TxtValor_Corretagem.MaxLength = 15
        Me.TxtValor_Corretagem.Name = "TxtValor_Corretagem"
        Me.TxtValor_Corretagem.Size = New System.Drawing.Size(101, 24)
        Me.TxtValor_Corretagem.TabIndex = 31
        Me.TxtValor_Corretagem.Text = "0,00"
        Me.TxtValor_Corretagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(504, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(133, 16)
        Me.Label24.TabIndex = 46
        Me.Label24.Text = "Valor da Corretagem"
        '
        'CmbContribuinte_Corretor
        '
        Me.CmbContribuinte_Corretor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinte_Corretor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinte_Corretor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinte_Corretor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte_Corretor.FormattingEnabled = True
        Me.CmbContribuinte_Corretor.Location = New System.Drawing.Point(9, 56)
        Me.CmbContribuinte_Corretor.Name = "CmbContribuinte_Corretor"
        Me.CmbContribuinte_Corretor.Size = New System.Drawing.Size(498, 24)
        Me.CmbContribuinte_Corretor.TabIndex = 30
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(6, 36)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(209, 16)
        Me.Label23.TabIndex = 44
        Me.Label23.Text = "Contribuinte Corretor ou Corretora:"
        '
        'R_Corretagem_2
        '
        Me.R_Corretagem_2.AutoSize = True
        Me.R_Corretagem_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_Corretagem_2.Location = New System.Drawing.Point(375, 11)
        Me.R_Corretagem_2.Name = "R_Corretagem_2"
        Me.R_Corretagem_2.Size = New System.Drawing.Size(52, 20)
        Me.R_Corretagem_2.TabIndex = 28
        Me.R_Corretagem_2.Text = "Não"
        Me.R_Corretagem_2.UseVisualStyleBackColor = True
        '
        'R_Corretagem_1
        '
        Me.R_Corretagem_1.AutoSize = True
        Me.R_Corretagem_1.Checked = True
        Me.R_Corretagem_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_Corretagem_1.Location = New System.Drawing.Point(315, 11)
        Me.R_Corretagem_1.Name = "R_Corretagem_1"
        Me.R_Corretagem_1.Size = New System.Drawing.Size(49, 20)
        Me.R_Corretagem_1.TabIndex = 27
        Me.R_Corretagem_1.TabStop = True
        Me.R_Corretagem_1.Text = "Sim"
        Me.R_Corretagem_1.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(7, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(298, 16)
        Me.Label22.TabIndex = 39
        Me.Label22.Text = "Houve intermediação/corretagem na transação?"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.R_totalidade_2)
        Me.GroupBox5.Controls.Add(Me.R_totalidade_1)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 618)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(645, 34)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        '
        'R_totalidade_2
        '
        Me.R_totalidade_2.AutoSize = True
        Me.R_totalidade_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_totalidade_2.Location = New System.Drawing.Point(375, 11)
        Me.R_totalidade_2.Name = "R_totalidade_2"
        Me.R_totalidade_2.Size = New System.Drawing.Size(52, 20)
        Me.R_totalidade_2.TabIndex = 25
        Me.R_totalidade_2.Text = "Não"
        Me.R_totalidade_2.UseVisualStyleBackColor = True
        '
        'R_totalidade_1
        '
        Me.R_totalidade_1.AutoSize = True
        Me.R_totalidade_1.Checked = True
        Me.R_totalidade_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_totalidade_1.Location = New System.Drawing.Point(315, 11)
        Me.R_totalidade_1.Name = "R_totalidade_1"
        Me.R_totalidade_1.Size = New System.Drawing.Size(49, 20)
        Me.R_totalidade_1.TabIndex = 24
        Me.R_totalidade_1.TabStop = True
        Me.R_totalidade_1.Text = "Sim"
        Me.R_totalidade_1.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(7, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(287, 16)
        Me.Label21.TabIndex = 39
        Me.Label21.Text = "Está sendo transmitida a totalidade do imóvel?"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.R_TipoInstru_2)
        Me.GroupBox4.Controls.Add(Me.R_TipoInstru_1)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 583)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(645, 34)
        Me.GroupBox4.TabIndex = 20
        Me.GroupBox4.TabStop = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label42.Location = New System.Drawing.Point(331, 12)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(15, 16)
        Me.Label42.TabIndex = 47
        Me.Label42.Text = "?"
        '
        'R_TipoInstru_2
        '
        Me.R_TipoInstru_2.AutoSize = True
        Me.R_TipoInstru_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_TipoInstru_2.Location = New System.Drawing.Point(254, 11)
        Me.R_TipoInstru_2.Name = "R_TipoInstru_2"
        Me.R_TipoInstru_2.Size = New System.Drawing.Size(71, 20)
        Me.R_TipoInstru_2.TabIndex = 22
        Me.R_TipoInstru_2.Text = "Público"
        Me.R_TipoInstru_2.UseVisualStyleBackColor = True
        '
        'R_TipoInstru_1
        '
        Me.R_TipoInstru_1.AutoSize = True
        Me.R_TipoInstru_1.Checked = True
        Me.R_TipoInstru_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.R_TipoInstru_1.Location = New System.Drawing.Point(152, 11)
        Me.R_TipoInstru_1.Name = "R_TipoInstru_1"
        Me.R_TipoInstru_1.Size = New System.Drawing.Size(82, 20)
        Me.R_TipoInstru_1.TabIndex = 21
        Me.R_TipoInstru_1.TabStop = True
        Me.R_TipoInstru_1.Text = "Particular"
        Me.R_TipoInstru_1.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(7, 12)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(129, 16)
        Me.Label20.TabIndex = 39
        Me.Label20.Text = "Tipo de instrumento:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.TxtAliquotaNaoFinanciado)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.TxtAliquotaFinanciado)
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.TxtData_Transacao)
        Me.GroupBox3.Controls.Add(Me.CmbTipo_Financiamento)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.TxtValor_Recolher)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.TxtValor_Proporcional)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.TxtValor_Financiado)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TxtValor_Transacao)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 472)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(645, 110)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(373, 58)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(49, 16)
        Me.Label48.TabIndex = 90
        Me.Label48.Text = "Aliq. %"
        '
        'TxtAliquotaNaoFinanciado
        '
        Me.TxtAliquotaNaoFinanciado.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtAliquotaNaoFinanciado.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAliquotaNaoFinanciado.Location = New System.Drawing.Point(367, 78)
        Me.TxtAliquotaNaoFinanciado.MaxLength = 15
        Me.TxtAliquotaNaoFinanciado.Name = "TxtAliquotaNaoFinanciado"
        Me.TxtAliquotaNaoFinanciado.Size = New System.Drawing.Size(44, 24)
        Me.TxtAliquotaNaoFinanciado.TabIndex = 19
        Me.TxtAliquotaNaoFinanciado.Text = "0,00"
        Me.TxtAliquotaNaoFinanciado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(226, 58)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(49, 16)
        Me.Label47.TabIndex = 88
        Me.Label47.Text = "Aliq. %"
        '
        'TxtAliquotaFinanciado
        '
        Me.TxtAliquotaFinanciado.BackColor = System.Drawing.Color.Silver
        Me.TxtAliquotaFinanciado.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAliquotaFinanciado.Location = New System.Drawing.Point(220, 78)
        Me.TxtAliquotaFinanciado.MaxLength = 15
        Me.TxtAliquotaFinanciado.Name = "TxtAliquotaFinanciado"
        Me.TxtAliquotaFinanciado.Size = New System.Drawing.Size(44, 24)
        Me.TxtAliquotaFinanciado.TabIndex = 17
        Me.TxtAliquotaFinanciado.Text = "0,00"
        Me.TxtAliquotaFinanciado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label41.Location = New System.Drawing.Point(100, 59)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(15, 16)
        Me.Label41.TabIndex = 46
        Me.Label41.Text = "?"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(555, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(79, 16)
        Me.Label19.TabIndex = 40
        Me.Label19.Text = "Vencimento"
        '
        'TxtData_Transacao
        '
        Me.TxtData_Transacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Transacao.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData_Transacao.Location = New System.Drawing.Point(532, 78)
        Me.TxtData_Transacao.Name = "TxtData_Transacao"
        Me.TxtData_Transacao.Size = New System.Drawing.Size(101, 24)
        Me.TxtData_Transacao.TabIndex = 21
        '
        'CmbTipo_Financiamento
        '
        Me.CmbTipo_Financiamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo_Financiamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo_Financiamento.FormattingEnabled = True
        Me.CmbTipo_Financiamento.Items.AddRange(New Object() {"", "Sistema Financeiro de Habitação", "Minha Casa Minha Vida", "SFI, Carteira Hiportecária, Consórcio, etc"})
        Me.CmbTipo_Financiamento.Location = New System.Drawing.Point(143, 19)
        Me.CmbTipo_Financiamento.Name = "CmbTipo_Financiamento"
        Me.CmbTipo_Financiamento.Size = New System.Drawing.Size(490, 24)
        Me.CmbTipo_Financiamento.TabIndex = 14
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(7, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(130, 16)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "Tipo Financiamento:"
        '
        'TxtValor_Recolher
        '
        Me.TxtValor_Recolher.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor_Recolher.Location = New System.Drawing.Point(433, 78)
        Me.TxtValor_Recolher.MaxLength = 15
        Me.TxtValor_Recolher.Name = "TxtValor_Recolher"
        Me.TxtValor_Recolher.Size = New System.Drawing.Size(91, 24)
        Me.TxtValor_Recolher.TabIndex = 20
        Me.TxtValor_Recolher.Text = "0,00"
        Me.TxtValor_Recolher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(432, 58)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 16)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "Vlr. à Recolher"
        '
        'TxtValor_Proporcional
        '
        Me.TxtValor_Proporcional.BackColor = System.Drawing.Color.Gainsboro
        Me.TxtValor_Proporcional.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor_Proporcional.Location = New System.Drawing.Point(268, 78)
        Me.TxtValor_Proporcional.MaxLength = 15
        Me.TxtValor_Proporcional.Name = "TxtValor_Proporcional"
        Me.TxtValor_Proporcional.Size = New System.Drawing.Size(96, 24)
        Me.TxtValor_Proporcional.TabIndex = 18
        Me.TxtValor_Proporcional.Text = "0,00"
        Me.TxtValor_Proporcional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(284, 58)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 16)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Não Financ."
        '
        'TxtValor_Financiado
        '
        Me.TxtValor_Financiado.BackColor = System.Drawing.Color.Silver
        Me.TxtValor_Financiado.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor_Financiado.Location = New System.Drawing.Point(124, 78)
        Me.TxtValor_Financiado.MaxLength = 15
        Me.TxtValor_Financiado.Name = "TxtValor_Financiado"
        Me.TxtValor_Financiado.Size = New System.Drawing.Size(93, 24)
        Me.TxtValor_Financiado.TabIndex = 16
        Me.TxtValor_Financiado.Text = "0,00"
        Me.TxtValor_Financiado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(121, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 16)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "Financiado"
        '
        'TxtValor_Transacao
        '
        Me.TxtValor_Transacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValor_Transacao.Location = New System.Drawing.Point(10, 78)
        Me.TxtValor_Transacao.MaxLength = 15
        Me.TxtValor_Transacao.Name = "TxtValor_Transacao"
        Me.TxtValor_Transacao.Size = New System.Drawing.Size(101, 24)
        Me.TxtValor_Transacao.TabIndex = 15
        Me.TxtValor_Transacao.Text = "0,00"
        Me.TxtValor_Transacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(7, 58)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Vlr. Transação"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.CmbContribuinte_Comprador)
        Me.GroupBox2.Controls.Add(Me.TxtContribuinte_Comprador)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 206)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(644, 216)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label40.Location = New System.Drawing.Point(78, 11)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(15, 16)
        Me.Label40.TabIndex = 45
        Me.Label40.Text = "?"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel1.Controls.Add(Me.TxtCidade_Comprador)
        Me.Panel1.Controls.Add(Me.TxtUf_Comprador)
        Me.Panel1.Controls.Add(Me.TxtEmail_Comprador)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.TxtTelefone_Comprador)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.TxtEndereco_Comprador)
        Me.Panel1.Controls.Add(Me.TxtCep_Comprador)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TxtBairro_Comprador)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.TxtComplemento_Comprador)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TxtNumero_Comprador)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Enabled = False
        Me.Panel1.Location = New System.Drawing.Point(2, 61)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(640, 149)
        Me.Panel1.TabIndex = 44
        '
        'TxtCidade_Comprador
        '
        Me.TxtCidade_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCidade_Comprador.Location = New System.Drawing.Point(240, 70)
        Me.TxtCidade_Comprador.MaxLength = 150
        Me.TxtCidade_Comprador.Name = "TxtCidade_Comprador"
        Me.TxtCidade_Comprador.Size = New System.Drawing.Size(309, 24)
        Me.TxtCidade_Comprador.TabIndex = 86
        '
        'TxtUf_Comprador
        '
        Me.TxtUf_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUf_Comprador.Location = New System.Drawing.Point(187, 70)
        Me.TxtUf_Comprador.MaxLength = 2
        Me.TxtUf_Comprador.Name = "TxtUf_Comprador"
        Me.TxtUf_Comprador.Size = New System.Drawing.Size(40, 24)
        Me.TxtUf_Comprador.TabIndex = 85
        '
        'TxtEmail_Comprador
        '
        Me.TxtEmail_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEmail_Comprador.Location = New System.Drawing.Point(188, 117)
        Me.TxtEmail_Comprador.MaxLength = 200
        Me.TxtEmail_Comprador.Name = "TxtEmail_Comprador"
        Me.TxtEmail_Comprador.Size = New System.Drawing.Size(444, 24)
        Me.TxtEmail_Comprador.TabIndex = 83
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(185, 98)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 16)
        Me.Label13.TabIndex = 84
        Me.Label13.Text = "email"
        '
        'TxtTelefone_Comprador
        '
        Me.TxtTelefone_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTelefone_Comprador.Location = New System.Drawing.Point(7, 117)
        Me.TxtTelefone_Comprador.MaxLength = 14
        Me.TxtTelefone_Comprador.Name = "TxtTelefone_Comprador"
        Me.TxtTelefone_Comprador.Size = New System.Drawing.Size(175, 24)
        Me.TxtTelefone_Comprador.TabIndex = 81
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(4, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 16)
        Me.Label12.TabIndex = 82
        Me.Label12.Text = "Telefone"
        '
        'TxtEndereco_Comprador
        '
        Me.TxtEndereco_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco_Comprador.Location = New System.Drawing.Point(5, 24)
        Me.TxtEndereco_Comprador.MaxLength = 150
        Me.TxtEndereco_Comprador.Name = "TxtEndereco_Comprador"
        Me.TxtEndereco_Comprador.Size = New System.Drawing.Size(384, 24)
        Me.TxtEndereco_Comprador.TabIndex = 1
        '
        'TxtCep_Comprador
        '
        Me.TxtCep_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep_Comprador.Location = New System.Drawing.Point(555, 70)
        Me.TxtCep_Comprador.Mask = "00000-000"
        Me.TxtCep_Comprador.Name = "TxtCep_Comprador"
        Me.TxtCep_Comprador.Size = New System.Drawing.Size(78, 24)
        Me.TxtCep_Comprador.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(552, 51)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 16)
        Me.Label3.TabIndex = 80
        Me.Label3.Text = "CEP"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(184, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(26, 16)
        Me.Label4.TabIndex = 79
        Me.Label4.Text = "UF"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(237, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 16)
        Me.Label5.TabIndex = 78
        Me.Label5.Text = "Cidade"
        '
        'TxtBairro_Comprador
        '
        Me.TxtBairro_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro_Comprador.Location = New System.Drawing.Point(6, 70)
        Me.TxtBairro_Comprador.MaxLength = 150
        Me.TxtBairro_Comprador.Name = "TxtBairro_Comprador"
        Me.TxtBairro_Comprador.Size = New System.Drawing.Size(175, 24)
        Me.TxtBairro_Comprador.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(3, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 16)
        Me.Label6.TabIndex = 73
        Me.Label6.Text = "Bairro"
        '
        'TxtComplemento_Comprador
        '
        Me.TxtComplemento_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento_Comprador.Location = New System.Drawing.Point(461, 24)
        Me.TxtComplemento_Comprador.MaxLength = 200
        Me.TxtComplemento_Comprador.Name = "TxtComplemento_Comprador"
        Me.TxtComplemento_Comprador.Size = New System.Drawing.Size(173, 24)
        Me.TxtComplemento_Comprador.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(458, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 16)
        Me.Label7.TabIndex = 71
        Me.Label7.Text = "Complemento"
        '
        'TxtNumero_Comprador
        '
        Me.TxtNumero_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero_Comprador.Location = New System.Drawing.Point(395, 24)
        Me.TxtNumero_Comprador.MaxLength = 10
        Me.TxtNumero_Comprador.Name = "TxtNumero_Comprador"
        Me.TxtNumero_Comprador.Size = New System.Drawing.Size(59, 24)
        Me.TxtNumero_Comprador.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(392, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "Número"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(3, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(157, 16)
        Me.Label10.TabIndex = 68
        Me.Label10.Text = "Endereço do Comprador"
        '
        'CmbContribuinte_Comprador
        '
        Me.CmbContribuinte_Comprador.DropDownHeight = 200
        Me.CmbContribuinte_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte_Comprador.FormattingEnabled = True
        Me.CmbContribuinte_Comprador.IntegralHeight = False
        Me.CmbContribuinte_Comprador.Location = New System.Drawing.Point(116, 30)
        Me.CmbContribuinte_Comprador.Name = "CmbContribuinte_Comprador"
        Me.CmbContribuinte_Comprador.Size = New System.Drawing.Size(517, 24)
        Me.CmbContribuinte_Comprador.TabIndex = 7
        '
        'TxtContribuinte_Comprador
        '
        Me.TxtContribuinte_Comprador.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte_Comprador.Location = New System.Drawing.Point(6, 30)
        Me.TxtContribuinte_Comprador.MaxLength = 10
        Me.TxtContribuinte_Comprador.Name = "TxtContribuinte_Comprador"
        Me.TxtContribuinte_Comprador.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte_Comprador.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(3, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 16)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Comprador"
        '
        'CmbTipo_Itbi
        '
        Me.CmbTipo_Itbi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipo_Itbi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipo_Itbi.FormattingEnabled = True
        Me.CmbTipo_Itbi.Items.AddRange(New Object() {"1 - Imóvel com lançamento de IPTU", "2 - Imóvel com lançamento de Incra"})
        Me.CmbTipo_Itbi.Location = New System.Drawing.Point(49, 6)
        Me.CmbTipo_Itbi.Name = "CmbTipo_Itbi"
        Me.CmbTipo_Itbi.Size = New System.Drawing.Size(595, 24)
        Me.CmbTipo_Itbi.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(4, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 16)
        Me.Label11.TabIndex = 36
        Me.Label11.Text = "Tipo:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxtContribuinte)
        Me.GroupBox1.Controls.Add(Me.CmbContribuinte)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.CmbNatureza_Transacao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtCadastro)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(645, 171)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(234, 12)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(75, 24)
        Me.TxtContribuinte.TabIndex = 45
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 100
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(315, 12)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(329, 24)
        Me.CmbContribuinte.TabIndex = 44
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.Controls.Add(Me.TxtCidade)
        Me.Panel2.Controls.Add(Me.TxtUF)
        Me.Panel2.Controls.Add(Me.TxtEndereco)
        Me.Panel2.Controls.Add(Me.TxtCep)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.TxtBairro)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.TxtComplemento)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.TxtNumero)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Controls.Add(Me.Label36)
        Me.Panel2.Enabled = False
        Me.Panel2.Location = New System.Drawing.Point(4, 38)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(637, 97)
        Me.Panel2.TabIndex = 43
        '
        'TxtCidade
        '
        Me.TxtCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCidade.Location = New System.Drawing.Point(240, 70)
        Me.TxtCidade.MaxLength = 150
        Me.TxtCidade.Name = "TxtCidade"
        Me.TxtCidade.Size = New System.Drawing.Size(309, 24)
        Me.TxtCidade.TabIndex = 82
        '
        'TxtUF
        '
        Me.TxtUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUF.Location = New System.Drawing.Point(187, 70)
        Me.TxtUF.MaxLength = 2
        Me.TxtUF.Name = "TxtUF"
        Me.TxtUF.Size = New System.Drawing.Size(40, 24)
        Me.TxtUF.TabIndex = 81
        '
        'TxtEndereco
        '
        Me.TxtEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco.Location = New System.Drawing.Point(5, 24)
        Me.TxtEndereco.MaxLength = 150
        Me.TxtEndereco.Name = "TxtEndereco"
        Me.TxtEndereco.Size = New System.Drawing.Size(384, 24)
        Me.TxtEndereco.TabIndex = 1
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(555, 70)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(78, 24)
        Me.TxtCep.TabIndex = 7
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(552, 51)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(35, 16)
        Me.Label30.TabIndex = 80
        Me.Label30.Text = "CEP"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label31.Location = New System.Drawing.Point(184, 51)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 16)
        Me.Label31.TabIndex = 79
        Me.Label31.Text = "UF"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(237, 51)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(52, 16)
        Me.Label32.TabIndex = 78
        Me.Label32.Text = "Cidade"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(6, 70)
        Me.TxtBairro.MaxLength = 150
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(175, 24)
        Me.TxtBairro.TabIndex = 4
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label33.Location = New System.Drawing.Point(3, 51)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(44, 16)
        Me.Label33.TabIndex = 73
        Me.Label33.Text = "Bairro"
        '
        'TxtComplemento
        '
        Me.TxtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento.Location = New System.Drawing.Point(461, 24)
        Me.TxtComplemento.MaxLength = 200
        Me.TxtComplemento.Name = "TxtComplemento"
        Me.TxtComplemento.Size = New System.Drawing.Size(173, 24)
        Me.TxtComplemento.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(458, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(92, 16)
        Me.Label34.TabIndex = 71
        Me.Label34.Text = "Complemento"
        '
        'TxtNumero
        '
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(395, 24)
        Me.TxtNumero.MaxLength = 10
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(59, 24)
        Me.TxtNumero.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(392, 5)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(56, 16)
        Me.Label35.TabIndex = 69
        Me.Label35.Text = "Número"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label36.Location = New System.Drawing.Point(3, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(129, 16)
        Me.Label36.TabIndex = 68
        Me.Label36.Text = "Endereço do Imóvel"
        '
        'CmbNatureza_Transacao
        '
        Me.CmbNatureza_Transacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbNatureza_Transacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbNatureza_Transacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbNatureza_Transacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbNatureza_Transacao.FormattingEnabled = True
        Me.CmbNatureza_Transacao.Location = New System.Drawing.Point(165, 142)
        Me.CmbNatureza_Transacao.Name = "CmbNatureza_Transacao"
        Me.CmbNatureza_Transacao.Size = New System.Drawing.Size(474, 24)
        Me.CmbNatureza_Transacao.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 16)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Natureza da Transação:"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(75, 11)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(151, 24)
        Me.TxtCadastro.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Cadastro"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.btnImprimir)
        Me.PainelConsulta.Controls.Add(Me.TxtConsGuia)
        Me.PainelConsulta.Controls.Add(Me.Label43)
        Me.PainelConsulta.Controls.Add(Me.CmbContribuinteCons)
        Me.PainelConsulta.Controls.Add(Me.Label45)
        Me.PainelConsulta.Controls.Add(Me.Button1)
        Me.PainelConsulta.Controls.Add(Me.DtGrid)
        Me.PainelConsulta.Location = New System.Drawing.Point(682, 28)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(669, 460)
        Me.PainelConsulta.TabIndex = 34
        Me.PainelConsulta.Visible = False
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(537, 9)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(26, 26)
        Me.btnImprimir.TabIndex = 79
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtConsGuia
        '
        Me.TxtConsGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtConsGuia.Location = New System.Drawing.Point(68, 10)
        Me.TxtConsGuia.MaxLength = 10
        Me.TxtConsGuia.Name = "TxtConsGuia"
        Me.TxtConsGuia.Size = New System.Drawing.Size(92, 24)
        Me.TxtConsGuia.TabIndex = 34
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(162, 14)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(81, 16)
        Me.Label43.TabIndex = 35
        Me.Label43.Text = "Contribuinte:"
        '
        'CmbContribuinteCons
        '
        Me.CmbContribuinteCons.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbContribuinteCons.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbContribuinteCons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbContribuinteCons.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinteCons.FormattingEnabled = True
        Me.CmbContribuinteCons.Location = New System.Drawing.Point(245, 10)
        Me.CmbContribuinteCons.Name = "CmbContribuinteCons"
        Me.CmbContribuinteCons.Size = New System.Drawing.Size(289, 24)
        Me.CmbContribuinteCons.TabIndex = 35
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(7, 14)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(60, 16)
        Me.Label45.TabIndex = 31
        Me.Label45.Text = "Guia N.º:"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.consultar
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(572, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 35)
        Me.Button1.TabIndex = 37
        Me.Button1.Text = "Pesquisar"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DtGrid
        '
        Me.DtGrid.AllowUserToAddRows = False
        Me.DtGrid.AllowUserToDeleteRows = False
        Me.DtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGrid.Location = New System.Drawing.Point(8, 44)
        Me.DtGrid.Name = "DtGrid"
        Me.DtGrid.ReadOnly = True
        Me.DtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGrid.Size = New System.Drawing.Size(655, 408)
        Me.DtGrid.TabIndex = 6
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripButton1})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(677, 25)
        Me.ToolBotoes.TabIndex = 33
        Me.ToolBotoes.Text = "ToolStrip1"
        '
        'BtNovo
        '
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtNovo.Image = CType(resources.GetObject("BtNovo.Image"), System.Drawing.Image)
        Me.BtNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Size = New System.Drawing.Size(23, 22)
        Me.BtNovo.Text = "ToolStripButton1"
        Me.BtNovo.ToolTipText = "Incluir Novo Registro"
        '
        'BtAlterar
        '
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAlterar.Image = CType(resources.GetObject("BtAlterar.Image"), System.Drawing.Image)
        Me.BtAlterar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Size = New System.Drawing.Size(23, 22)
        Me.BtAlterar.Text = "ToolStripButton2"
        Me.BtAlterar.ToolTipText = "Alterar um registro"
        '
        'BtSalvar
        '
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtSalvar.Image = CType(resources.GetObject("BtSalvar.Image"), System.Drawing.Image)
        Me.BtSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Size = New System.Drawing.Size(23, 22)
        Me.BtSalvar.Text = "ToolStripButton3"
        Me.BtSalvar.ToolTipText = "Salvar Registro"
        '
        'BtExcluir
        '
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtExcluir.Image = CType(resources.GetObject("BtExcluir.Image"), System.Drawing.Image)
        Me.BtExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Size = New System.Drawing.Size(23, 22)
        Me.BtExcluir.Text = "ToolStripButton4"
        Me.BtExcluir.ToolTipText = "Excluir Registro"
        '
        'BtCancela
        '
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtCancela.Image = CType(resources.GetObject("BtCancela.Image"), System.Drawing.Image)
        Me.BtCancela.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Size = New System.Drawing.Size(23, 22)
        Me.BtCancela.Text = "Cancela Operação"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BtUltimo
        '
        Me.BtUltimo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtUltimo.Image = CType(resources.GetObject("BtUltimo.Image"), System.Drawing.Image)
        Me.BtUltimo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Size = New System.Drawing.Size(23, 22)
        Me.BtUltimo.Text = "ToolStripButton1"
        Me.BtUltimo.ToolTipText = "Mover para o primeiro Registro"
        Me.BtUltimo.Visible = False
        '
        'BtProximo
        '
        Me.BtProximo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtProximo.Image = CType(resources.GetObject("BtProximo.Image"), System.Drawing.Image)
        Me.BtProximo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Size = New System.Drawing.Size(23, 22)
        Me.BtProximo.Text = "ToolStripButton2"
        Me.BtProximo.ToolTipText = "Mover Registro Anterior"
        Me.BtProximo.Visible = False
        '
        'BtAnterior
        '
        Me.BtAnterior.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAnterior.Image = CType(resources.GetObject("BtAnterior.Image"), System.Drawing.Image)
        Me.BtAnterior.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Size = New System.Drawing.Size(23, 22)
        Me.BtAnterior.Text = "ToolStripButton3"
        Me.BtAnterior.ToolTipText = "Mover para o Próximo"
        Me.BtAnterior.Visible = False
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtPrimeiro.Image = CType(resources.GetObject("BtPrimeiro.Image"), System.Drawing.Image)
        Me.BtPrimeiro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Size = New System.Drawing.Size(23, 22)
        Me.BtPrimeiro.Text = "ToolStripButton4"
        Me.BtPrimeiro.ToolTipText = "Ir para o Último"
        Me.BtPrimeiro.Visible = False
        '
        'BtPesquisar
        '
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtPesquisar.Image = CType(resources.GetObject("BtPesquisar.Image"), System.Drawing.Image)
        Me.BtPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.BtPesquisar.Text = "ToolStripButton1"
        Me.BtPesquisar.ToolTipText = "Pesquisa Itens Cadastrado"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.ico_imprimir1
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Imprimir"
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.Frame)
        Me.Panel3.Location = New System.Drawing.Point(0, 28)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(676, 454)
        Me.Panel3.TabIndex = 35
        '
        'FrmItbi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 494)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Panel3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmItbi"
        Me.Text = "ITBI - Emissão de Guia"
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.DtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
