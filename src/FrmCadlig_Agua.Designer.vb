Partial Class FrmCadlig_Agua
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCadlig_Agua))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.importaPDF = New System.Windows.Forms.ToolStripButton()
        Me.BtObservacoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.TxtCodCompromissario = New System.Windows.Forms.TextBox()
        Me.btConsLogr = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtEconomias = New System.Windows.Forms.TextBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.TxtCod_Logradouro = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtEndereco_Entrega = New System.Windows.Forms.TextBox()
        Me.TxtCepEntrega = New System.Windows.Forms.MaskedTextBox()
        Me.CmbUfEntrega = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.CmbCidadeEntrega = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtBairroEntrega = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtComplementoEntrega = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtNumero_Entrega = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtCep = New System.Windows.Forms.MaskedTextBox()
        Me.CmbUf = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CmbCidade = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtComplemento = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtAgencia_Debito = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TxtVencimento_Opc = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtNumero_Conta = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmbId_banco = New System.Windows.Forms.ComboBox()
        Me.CmbDebito_Automatico = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Cobranca = New System.Windows.Forms.ComboBox()
        Me.TxtLote = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtQuadra = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtSequencia_Entrega = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbCod_Setor = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Isencao = New System.Windows.Forms.ComboBox()
        Me.CmbSituacao = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CmbCategoria = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbEsgoto = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtNumero_Hidrometro = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtData_Instalacao_Hidrometro = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtData_Cadastro = New System.Windows.Forms.DateTimePicker()
        Me.TxtCompromissario = New System.Windows.Forms.TextBox()
        Me.LblCompromissario = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.LblContribuinte = New System.Windows.Forms.Label()
        Me.TxtSequencia = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtRota = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtRazao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.GridBeneficios = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_beneficio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_termino = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtData_Termino = New System.Windows.Forms.TextBox()
        Me.TxtData_Beneficio = New System.Windows.Forms.TextBox()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtCodigo_Beneficio = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.endereco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtEndImob = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TxtNomeImob = New System.Windows.Forms.TextBox()
        Me.TxtContriImob = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TxtCadastroImobiliario = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtObservacoes = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DtGridConsumo = New System.Windows.Forms.DataGridView()
        Me.exercicio = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.leitura = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.consumo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.media = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.anormalidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.GraficoConsumo = New DevExpress.XtraCharts.ChartControl()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridBeneficios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DtGridConsumo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GraficoConsumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripSeparator2, Me.importaPDF, Me.BtObservacoes, Me.ToolStripButton1})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(676, 25)
        Me.ToolBotoes.TabIndex = 21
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
        Me.BtUltimo.ToolTipText = "Mover para o Último"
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
        Me.BtProximo.ToolTipText = "Mover para o Próximo"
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
        Me.BtAnterior.ToolTipText = "Mover para o Anterior"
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
        Me.BtPrimeiro.ToolTipText = "Mover para o Primeiro"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'importaPDF
        '
        Me.importaPDF.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.importaPDF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.importaPDF.Image = My.Resources.Resources.pdf
        Me.importaPDF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.importaPDF.Name = "importaPDF"
        Me.importaPDF.Size = New System.Drawing.Size(23, 22)
        Me.importaPDF.Text = "pdf"
        Me.importaPDF.ToolTipText = "Importação de pdf"
        '
        'BtObservacoes
        '
        Me.BtObservacoes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtObservacoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtObservacoes.Image = My.Resources.Resources.marker_purple
        Me.BtObservacoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtObservacoes.Name = "BtObservacoes"
        Me.BtObservacoes.Size = New System.Drawing.Size(23, 22)
        Me.BtObservacoes.Text = "Observações"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.ico_imprimir
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Impressão de Conta"
        '
        'Frame
        '
        Me.Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.TabControl1)
        Me.Frame.Location = New System.Drawing.Point(3, 26)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(671, 486)
        Me.Frame.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(668, 480)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Button4)
        Me.TabPage1.Controls.Add(Me.TxtCodCompromissario)
        Me.TabPage1.Controls.Add(Me.btConsLogr)
        Me.TabPage1.Controls.Add(Me.Label47)
        Me.TabPage1.Controls.Add(Me.TxtEconomias)
        Me.TabPage1.Controls.Add(Me.btnImprimir)
        Me.TabPage1.Controls.Add(Me.BtAdcContribuinte)
        Me.TabPage1.Controls.Add(Me.TxtConsulta)
        Me.TabPage1.Controls.Add(Me.TxtCod_Logradouro)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.TxtCep)
        Me.TabPage1.Controls.Add(Me.CmbUf)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.CmbCidade)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.TxtBairro)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.TxtComplemento)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.TxtNumero)
        Me.TabPage1.Controls.Add(Me.Label24)
        Me.TabPage1.Controls.Add(Me.Label23)
        Me.TabPage1.Controls.Add(Me.CmbLogradouro)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.CmbCodigo_Cobranca)
        Me.TabPage1.Controls.Add(Me.TxtLote)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.TxtQuadra)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.TxtSequencia_Entrega)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.CmbCod_Setor)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.CmbCodigo_Isencao)
        Me.TabPage1.Controls.Add(Me.CmbSituacao)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.CmbCategoria)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.CmbEsgoto)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.TxtNumero_Hidrometro)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TxtData_Instalacao_Hidrometro)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.TxtData_Cadastro)
        Me.TabPage1.Controls.Add(Me.TxtCompromissario)
        Me.TabPage1.Controls.Add(Me.LblCompromissario)
        Me.TabPage1.Controls.Add(Me.CmbContribuinte)
        Me.TabPage1.Controls.Add(Me.TxtContribuinte)
        Me.TabPage1.Controls.Add(Me.LblContribuinte)
        Me.TabPage1.Controls.Add(Me.TxtSequencia)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.TxtRota)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.TxtRazao)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.TxtCadastro)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(660, 454)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tela 1"
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.pesquisa
        Me.Button4.Location = New System.Drawing.Point(353, 96)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 25)
        Me.Button4.TabIndex = 194
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TxtCodCompromissario
        '
        Me.TxtCodCompromissario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodCompromissario.Location = New System.Drawing.Point(6, 97)
        Me.TxtCodCompromissario.MaxLength = 10
        Me.TxtCodCompromissario.Name = "TxtCodCompromissario"
        Me.TxtCodCompromissario.Size = New System.Drawing.Size(48, 24)
        Me.TxtCodCompromissario.TabIndex = 10
        '
        'btConsLogr
        '
        Me.btConsLogr.Image = My.Resources.Resources.pesquisa
        Me.btConsLogr.Location = New System.Drawing.Point(400, 233)
        Me.btConsLogr.Name = "btConsLogr"
        Me.btConsLogr.Size = New System.Drawing.Size(25, 25)
        Me.btConsLogr.TabIndex = 193
        Me.btConsLogr.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(489, 10)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(106, 16)
        Me.Label47.TabIndex = 191
        Me.Label47.Text = "Qtd. Economias:"
        '
        'TxtEconomias
        '
        Me.TxtEconomias.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEconomias.Location = New System.Drawing.Point(596, 5)
        Me.TxtEconomias.MaxLength = 10
        Me.TxtEconomias.Name = "TxtEconomias"
        Me.TxtEconomias.Size = New System.Drawing.Size(58, 24)
        Me.TxtEconomias.TabIndex = 2
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(462, 50)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 6
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(89, 49)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 26)
        Me.BtAdcContribuinte.TabIndex = 4
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(203, 9)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(20, 20)
        Me.TxtConsulta.TabIndex = 92
        Me.TxtConsulta.Visible = False
        '
        'TxtCod_Logradouro
        '
        Me.TxtCod_Logradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCod_Logradouro.Location = New System.Drawing.Point(8, 234)
        Me.TxtCod_Logradouro.MaxLength = 10
        Me.TxtCod_Logradouro.Name = "TxtCod_Logradouro"
        Me.TxtCod_Logradouro.Size = New System.Drawing.Size(53, 24)
        Me.TxtCod_Logradouro.TabIndex = 24
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.Controls.Add(Me.TxtEndereco_Entrega)
        Me.Panel2.Controls.Add(Me.TxtCepEntrega)
        Me.Panel2.Controls.Add(Me.CmbUfEntrega)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.CmbCidadeEntrega)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.TxtBairroEntrega)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.TxtComplementoEntrega)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.TxtNumero_Entrega)
        Me.Panel2.Controls.Add(Me.Label35)
        Me.Panel2.Controls.Add(Me.Label36)
        Me.Panel2.Location = New System.Drawing.Point(3, 355)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(655, 97)
        Me.Panel2.TabIndex = 33
        '
        'TxtEndereco_Entrega
        '
        Me.TxtEndereco_Entrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco_Entrega.Location = New System.Drawing.Point(5, 24)
        Me.TxtEndereco_Entrega.MaxLength = 200
        Me.TxtEndereco_Entrega.Name = "TxtEndereco_Entrega"
        Me.TxtEndereco_Entrega.Size = New System.Drawing.Size(399, 24)
        Me.TxtEndereco_Entrega.TabIndex = 1
        '
        'TxtCepEntrega
        '
        Me.TxtCepEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCepEntrega.Location = New System.Drawing.Point(574, 70)
        Me.TxtCepEntrega.Mask = "00000-000"
        Me.TxtCepEntrega.Name = "TxtCepEntrega"
        Me.TxtCepEntrega.Size = New System.Drawing.Size(78, 24)
        Me.TxtCepEntrega.TabIndex = 7
        '
        'CmbUfEntrega
        '
        Me.CmbUfEntrega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbUfEntrega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbUfEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUfEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUfEntrega.FormattingEnabled = True
        Me.CmbUfEntrega.Location = New System.Drawing.Point(206, 70)
        Me.CmbUfEntrega.Name = "CmbUfEntrega"
        Me.CmbUfEntrega.Size = New System.Drawing.Size(46, 24)
        Me.CmbUfEntrega.TabIndex = 5
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(571, 51)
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
        Me.Label31.Location = New System.Drawing.Point(203, 51)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 16)
        Me.Label31.TabIndex = 79
        Me.Label31.Text = "UF"
        '
        'CmbCidadeEntrega
        '
        Me.CmbCidadeEntrega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCidadeEntrega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCidadeEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidadeEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidadeEntrega.FormattingEnabled = True
        Me.CmbCidadeEntrega.Location = New System.Drawing.Point(259, 70)
        Me.CmbCidadeEntrega.Name = "CmbCidadeEntrega"
        Me.CmbCidadeEntrega.Size = New System.Drawing.Size(309, 24)
        Me.CmbCidadeEntrega.TabIndex = 6
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(256, 51)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(52, 16)
        Me.Label32.TabIndex = 78
        Me.Label32.Text = "Cidade"
        '
        'TxtBairroEntrega
        '
        Me.TxtBairroEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairroEntrega.Location = New System.Drawing.Point(6, 70)
        Me.TxtBairroEntrega.MaxLength = 200
        Me.TxtBairroEntrega.Name = "TxtBairroEntrega"
        Me.TxtBairroEntrega.Size = New System.Drawing.Size(194, 24)
        Me.TxtBairroEntrega.TabIndex = 4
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
        'TxtComplementoEntrega
        '
        Me.TxtComplementoEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplementoEntrega.Location = New System.Drawing.Point(479, 24)
        Me.TxtComplementoEntrega.MaxLength = 200
        Me.TxtComplementoEntrega.Name = "TxtComplementoEntrega"
        Me.TxtComplementoEntrega.Size = New System.Drawing.Size(173, 24)
        Me.TxtComplementoEntrega.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(476, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(92, 16)
        Me.Label34.TabIndex = 71
        Me.Label34.Text = "Complemento"
        '
        'TxtNumero_Entrega
        '
        Me.TxtNumero_Entrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero_Entrega.Location = New System.Drawing.Point(413, 24)
        Me.TxtNumero_Entrega.MaxLength = 10
        Me.TxtNumero_Entrega.Name = "TxtNumero_Entrega"
        Me.TxtNumero_Entrega.Size = New System.Drawing.Size(59, 24)
        Me.TxtNumero_Entrega.TabIndex = 2
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label35.Location = New System.Drawing.Point(410, 5)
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
        Me.Label36.Size = New System.Drawing.Size(174, 16)
        Me.Label36.TabIndex = 68
        Me.Label36.Text = "Endereço Correspondência"
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(576, 280)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(78, 24)
        Me.TxtCep.TabIndex = 31
        '
        'CmbUf
        '
        Me.CmbUf.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbUf.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUf.FormattingEnabled = True
        Me.CmbUf.Location = New System.Drawing.Point(208, 280)
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.Size = New System.Drawing.Size(46, 24)
        Me.CmbUf.TabIndex = 29
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(573, 262)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 16)
        Me.Label27.TabIndex = 66
        Me.Label27.Text = "CEP"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(205, 262)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 16)
        Me.Label28.TabIndex = 65
        Me.Label28.Text = "UF"
        '
        'CmbCidade
        '
        Me.CmbCidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidade.FormattingEnabled = True
        Me.CmbCidade.Location = New System.Drawing.Point(261, 280)
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.Size = New System.Drawing.Size(309, 24)
        Me.CmbCidade.TabIndex = 30
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(258, 262)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 16)
        Me.Label29.TabIndex = 64
        Me.Label29.Text = "Cidade"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(8, 280)
        Me.TxtBairro.MaxLength = 200
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(194, 24)
        Me.TxtBairro.TabIndex = 28
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(5, 262)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 16)
        Me.Label26.TabIndex = 59
        Me.Label26.Text = "Bairro"
        '
        'TxtComplemento
        '
        Me.TxtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento.Location = New System.Drawing.Point(481, 234)
        Me.TxtComplemento.MaxLength = 200
        Me.TxtComplemento.Name = "TxtComplemento"
        Me.TxtComplemento.Size = New System.Drawing.Size(173, 24)
        Me.TxtComplemento.TabIndex = 27
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(478, 215)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(92, 16)
        Me.Label25.TabIndex = 57
        Me.Label25.Text = "Complemento"
        '
        'TxtNumero
        '
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(426, 234)
        Me.TxtNumero.MaxLength = 10
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(49, 24)
        Me.TxtNumero.TabIndex = 26
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(423, 215)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 16)
        Me.Label24.TabIndex = 55
        Me.Label24.Text = "Número"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(5, 215)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(119, 16)
        Me.Label23.TabIndex = 54
        Me.Label23.Text = "Endereço Ligação"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.Location = New System.Drawing.Point(65, 234)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(334, 24)
        Me.CmbLogradouro.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.TxtAgencia_Debito)
        Me.Panel1.Controls.Add(Me.Label38)
        Me.Panel1.Controls.Add(Me.TxtVencimento_Opc)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.TxtNumero_Conta)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.CmbId_banco)
        Me.Panel1.Controls.Add(Me.CmbDebito_Automatico)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Location = New System.Drawing.Point(2, 306)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(656, 47)
        Me.Panel1.TabIndex = 32
        '
        'TxtAgencia_Debito
        '
        Me.TxtAgencia_Debito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAgencia_Debito.Location = New System.Drawing.Point(350, 20)
        Me.TxtAgencia_Debito.MaxLength = 4
        Me.TxtAgencia_Debito.Name = "TxtAgencia_Debito"
        Me.TxtAgencia_Debito.Size = New System.Drawing.Size(55, 24)
        Me.TxtAgencia_Debito.TabIndex = 3
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(347, 1)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(58, 16)
        Me.Label38.TabIndex = 58
        Me.Label38.Text = "Agência"
        '
        'TxtVencimento_Opc
        '
        Me.TxtVencimento_Opc.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento_Opc.Location = New System.Drawing.Point(563, 20)
        Me.TxtVencimento_Opc.MaxLength = 2
        Me.TxtVencimento_Opc.Name = "TxtVencimento_Opc"
        Me.TxtVencimento_Opc.Size = New System.Drawing.Size(40, 24)
        Me.TxtVencimento_Opc.TabIndex = 5
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(521, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(131, 16)
        Me.Label22.TabIndex = 56
        Me.Label22.Text = "Dia Vencto Opcional"
        '
        'TxtNumero_Conta
        '
        Me.TxtNumero_Conta.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero_Conta.Location = New System.Drawing.Point(420, 20)
        Me.TxtNumero_Conta.MaxLength = 20
        Me.TxtNumero_Conta.Name = "TxtNumero_Conta"
        Me.TxtNumero_Conta.Size = New System.Drawing.Size(97, 24)
        Me.TxtNumero_Conta.TabIndex = 4
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(417, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 16)
        Me.Label21.TabIndex = 54
        Me.Label21.Text = "Conta Bancária"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(123, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(47, 16)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = "Banco"
        '
        'CmbId_banco
        '
        Me.CmbId_banco.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbId_banco.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbId_banco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbId_banco.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbId_banco.FormattingEnabled = True
        Me.CmbId_banco.Location = New System.Drawing.Point(125, 20)
        Me.CmbId_banco.Name = "CmbId_banco"
        Me.CmbId_banco.Size = New System.Drawing.Size(219, 24)
        Me.CmbId_banco.TabIndex = 2
        '
        'CmbDebito_Automatico
        '
        Me.CmbDebito_Automatico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDebito_Automatico.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDebito_Automatico.FormattingEnabled = True
        Me.CmbDebito_Automatico.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbDebito_Automatico.Location = New System.Drawing.Point(5, 20)
        Me.CmbDebito_Automatico.Name = "CmbDebito_Automatico"
        Me.CmbDebito_Automatico.Size = New System.Drawing.Size(52, 24)
        Me.CmbDebito_Automatico.TabIndex = 1
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(2, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(118, 16)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Débito Automático"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(376, 168)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 16)
        Me.Label18.TabIndex = 51
        Me.Label18.Text = "Código Cobrança"
        '
        'CmbCodigo_Cobranca
        '
        Me.CmbCodigo_Cobranca.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Cobranca.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Cobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Cobranca.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Cobranca.FormattingEnabled = True
        Me.CmbCodigo_Cobranca.Location = New System.Drawing.Point(378, 187)
        Me.CmbCodigo_Cobranca.Name = "CmbCodigo_Cobranca"
        Me.CmbCodigo_Cobranca.Size = New System.Drawing.Size(182, 24)
        Me.CmbCodigo_Cobranca.TabIndex = 22
        '
        'TxtLote
        '
        Me.TxtLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLote.Location = New System.Drawing.Point(315, 187)
        Me.TxtLote.MaxLength = 30
        Me.TxtLote.Name = "TxtLote"
        Me.TxtLote.Size = New System.Drawing.Size(57, 24)
        Me.TxtLote.TabIndex = 21
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(312, 168)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 16)
        Me.Label16.TabIndex = 48
        Me.Label16.Text = "Lote"
        '
        'TxtQuadra
        '
        Me.TxtQuadra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQuadra.Location = New System.Drawing.Point(252, 187)
        Me.TxtQuadra.MaxLength = 30
        Me.TxtQuadra.Name = "TxtQuadra"
        Me.TxtQuadra.Size = New System.Drawing.Size(57, 24)
        Me.TxtQuadra.TabIndex = 20
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(249, 168)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 16)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "Quadra"
        '
        'TxtSequencia_Entrega
        '
        Me.TxtSequencia_Entrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequencia_Entrega.Location = New System.Drawing.Point(566, 186)
        Me.TxtSequencia_Entrega.MaxLength = 10
        Me.TxtSequencia_Entrega.Name = "TxtSequencia_Entrega"
        Me.TxtSequencia_Entrega.Size = New System.Drawing.Size(88, 24)
        Me.TxtSequencia_Entrega.TabIndex = 23
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(536, 168)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(123, 16)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "Sequência Entrega"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(4, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 16)
        Me.Label14.TabIndex = 43
        Me.Label14.Text = "Setor"
        '
        'CmbCod_Setor
        '
        Me.CmbCod_Setor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCod_Setor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCod_Setor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCod_Setor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCod_Setor.FormattingEnabled = True
        Me.CmbCod_Setor.Location = New System.Drawing.Point(7, 187)
        Me.CmbCod_Setor.Name = "CmbCod_Setor"
        Me.CmbCod_Setor.Size = New System.Drawing.Size(239, 24)
        Me.CmbCod_Setor.TabIndex = 19
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(473, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "Isenção"
        '
        'CmbCodigo_Isencao
        '
        Me.CmbCodigo_Isencao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Isencao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Isencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Isencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Isencao.FormattingEnabled = True
        Me.CmbCodigo_Isencao.Location = New System.Drawing.Point(476, 141)
        Me.CmbCodigo_Isencao.Name = "CmbCodigo_Isencao"
        Me.CmbCodigo_Isencao.Size = New System.Drawing.Size(178, 24)
        Me.CmbCodigo_Isencao.TabIndex = 18
        '
        'CmbSituacao
        '
        Me.CmbSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSituacao.FormattingEnabled = True
        Me.CmbSituacao.Items.AddRange(New Object() {"0 - Funcionando", "1 - Lacrado", "2 - Esgoto", "3 - Desligado", "4 - Func. Sem Hidrometro", "5 - Corte de Lacre", "6 - Excluída", "7 - Hidr. Parado"})
        Me.CmbSituacao.Location = New System.Drawing.Point(341, 141)
        Me.CmbSituacao.Name = "CmbSituacao"
        Me.CmbSituacao.Size = New System.Drawing.Size(129, 24)
        Me.CmbSituacao.TabIndex = 17
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(338, 122)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 16)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Situação"
        '
        'CmbCategoria
        '
        Me.CmbCategoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCategoria.FormattingEnabled = True
        Me.CmbCategoria.Location = New System.Drawing.Point(206, 141)
        Me.CmbCategoria.Name = "CmbCategoria"
        Me.CmbCategoria.Size = New System.Drawing.Size(129, 24)
        Me.CmbCategoria.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(203, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 16)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "Categoria"
        '
        'CmbEsgoto
        '
        Me.CmbEsgoto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEsgoto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbEsgoto.FormattingEnabled = True
        Me.CmbEsgoto.Items.AddRange(New Object() {"1 - Sim", "2 - Não"})
        Me.CmbEsgoto.Location = New System.Drawing.Point(135, 141)
        Me.CmbEsgoto.Name = "CmbEsgoto"
        Me.CmbEsgoto.Size = New System.Drawing.Size(65, 24)
        Me.CmbEsgoto.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(132, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Esgoto"
        '
        'TxtNumero_Hidrometro
        '
        Me.TxtNumero_Hidrometro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero_Hidrometro.Location = New System.Drawing.Point(7, 141)
        Me.TxtNumero_Hidrometro.MaxLength = 50
        Me.TxtNumero_Hidrometro.Name = "TxtNumero_Hidrometro"
        Me.TxtNumero_Hidrometro.Size = New System.Drawing.Size(121, 24)
        Me.TxtNumero_Hidrometro.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(126, 16)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Número Hidrometro"
        '
        'TxtData_Instalacao_Hidrometro
        '
        Me.TxtData_Instalacao_Hidrometro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Instalacao_Hidrometro.Location = New System.Drawing.Point(540, 98)
        Me.TxtData_Instalacao_Hidrometro.MaxLength = 10
        Me.TxtData_Instalacao_Hidrometro.Name = "TxtData_Instalacao_Hidrometro"
        Me.TxtData_Instalacao_Hidrometro.Size = New System.Drawing.Size(86, 24)
        Me.TxtData_Instalacao_Hidrometro.TabIndex = 13
        Me.TxtData_Instalacao_Hidrometro.Text = "99/99/9999"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(509, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(146, 16)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Dt. Ligação Hidrômetro"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(381, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 16)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "Dt. Cadastramento"
        '
        'TxtData_Cadastro
        '
        Me.TxtData_Cadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Cadastro.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData_Cadastro.Location = New System.Drawing.Point(384, 96)
        Me.TxtData_Cadastro.Name = "TxtData_Cadastro"
        Me.TxtData_Cadastro.Size = New System.Drawing.Size(119, 24)
        Me.TxtData_Cadastro.TabIndex = 12
        '
        'TxtCompromissario
        '
        Me.TxtCompromissario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCompromissario.Location = New System.Drawing.Point(57, 97)
        Me.TxtCompromissario.MaxLength = 150
        Me.TxtCompromissario.Name = "TxtCompromissario"
        Me.TxtCompromissario.Size = New System.Drawing.Size(296, 24)
        Me.TxtCompromissario.TabIndex = 11
        '
        'LblCompromissario
        '
        Me.LblCompromissario.AutoSize = True
        Me.LblCompromissario.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblCompromissario.Location = New System.Drawing.Point(3, 77)
        Me.LblCompromissario.Name = "LblCompromissario"
        Me.LblCompromissario.Size = New System.Drawing.Size(107, 16)
        Me.LblCompromissario.TabIndex = 26
        Me.LblCompromissario.Text = "Compromissário"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.Location = New System.Drawing.Point(116, 51)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(344, 24)
        Me.CmbContribuinte.TabIndex = 5
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(6, 51)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(80, 24)
        Me.TxtContribuinte.TabIndex = 3
        '
        'LblContribuinte
        '
        Me.LblContribuinte.AutoSize = True
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(3, 31)
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(78, 16)
        Me.LblContribuinte.TabIndex = 23
        Me.LblContribuinte.Text = "Contribuinte"
        '
        'TxtSequencia
        '
        Me.TxtSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSequencia.Location = New System.Drawing.Point(584, 51)
        Me.TxtSequencia.MaxLength = 10
        Me.TxtSequencia.Name = "TxtSequencia"
        Me.TxtSequencia.Size = New System.Drawing.Size(70, 24)
        Me.TxtSequencia.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(582, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 16)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Sequencia"
        '
        'TxtRota
        '
        Me.TxtRota.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRota.Location = New System.Drawing.Point(538, 51)
        Me.TxtRota.MaxLength = 10
        Me.TxtRota.Name = "TxtRota"
        Me.TxtRota.Size = New System.Drawing.Size(40, 24)
        Me.TxtRota.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(540, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 16)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Rota"
        '
        'TxtRazao
        '
        Me.TxtRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazao.Location = New System.Drawing.Point(492, 51)
        Me.TxtRazao.MaxLength = 10
        Me.TxtRazao.Name = "TxtRazao"
        Me.TxtRazao.Size = New System.Drawing.Size(40, 24)
        Me.TxtRazao.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(489, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Razão"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(75, 6)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(122, 24)
        Me.TxtCadastro.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(3, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Cadastro:"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.TxtObservacoes)
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(660, 454)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tela 2"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.GridBeneficios)
        Me.GroupBox2.Controls.Add(Me.Label58)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.TxtData_Termino)
        Me.GroupBox2.Controls.Add(Me.TxtData_Beneficio)
        Me.GroupBox2.Controls.Add(Me.TxtDescricao)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.TxtCodigo_Beneficio)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 86)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(648, 142)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Benefícios"
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.excluir
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(617, 28)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(27, 27)
        Me.Button5.TabIndex = 5
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.incluir_off
        Me.Button6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button6.Location = New System.Drawing.Point(587, 28)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(27, 27)
        Me.Button6.TabIndex = 4
        Me.Button6.UseVisualStyleBackColor = True
        '
        'GridBeneficios
        '
        Me.GridBeneficios.AllowUserToAddRows = False
        Me.GridBeneficios.AllowUserToDeleteRows = False
        Me.GridBeneficios.AllowUserToResizeColumns = False
        Me.GridBeneficios.AllowUserToResizeRows = False
        Me.GridBeneficios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridBeneficios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.data_beneficio, Me.data_termino})
        Me.GridBeneficios.Location = New System.Drawing.Point(9, 59)
        Me.GridBeneficios.MultiSelect = False
        Me.GridBeneficios.Name = "GridBeneficios"
        Me.GridBeneficios.ReadOnly = True
        Me.GridBeneficios.RowHeadersVisible = False
        Me.GridBeneficios.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridBeneficios.Size = New System.Drawing.Size(633, 77)
        Me.GridBeneficios.TabIndex = 114
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Benefício"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 80
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Descrição"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 300
        '
        'data_beneficio
        '
        Me.data_beneficio.HeaderText = "Data do Benefício"
        Me.data_beneficio.Name = "data_beneficio"
        Me.data_beneficio.ReadOnly = True
        Me.data_beneficio.Width = 118
        '
        'data_termino
        '
        Me.data_termino.HeaderText = "Data Término"
        Me.data_termino.Name = "data_termino"
        Me.data_termino.ReadOnly = True
        Me.data_termino.Width = 118
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(510, 15)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(71, 15)
        Me.Label58.TabIndex = 31
        Me.Label58.Text = "Dt. Término"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(433, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 15)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Dt. Benefício"
        '
        'TxtData_Termino
        '
        Me.TxtData_Termino.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData_Termino.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Termino.Location = New System.Drawing.Point(512, 32)
        Me.TxtData_Termino.MaxLength = 10
        Me.TxtData_Termino.Name = "TxtData_Termino"
        Me.TxtData_Termino.Size = New System.Drawing.Size(69, 21)
        Me.TxtData_Termino.TabIndex = 3
        '
        'TxtData_Beneficio
        '
        Me.TxtData_Beneficio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtData_Beneficio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Beneficio.Location = New System.Drawing.Point(437, 32)
        Me.TxtData_Beneficio.MaxLength = 10
        Me.TxtData_Beneficio.Name = "TxtData_Beneficio"
        Me.TxtData_Beneficio.Size = New System.Drawing.Size(69, 21)
        Me.TxtData_Beneficio.TabIndex = 2
        '
        'TxtDescricao
        '
        Me.TxtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao.Location = New System.Drawing.Point(66, 32)
        Me.TxtDescricao.MaxLength = 10
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(364, 21)
        Me.TxtDescricao.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 15)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Cód. Benefício"
        '
        'TxtCodigo_Beneficio
        '
        Me.TxtCodigo_Beneficio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCodigo_Beneficio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo_Beneficio.Location = New System.Drawing.Point(9, 32)
        Me.TxtCodigo_Beneficio.MaxLength = 10
        Me.TxtCodigo_Beneficio.Name = "TxtCodigo_Beneficio"
        Me.TxtCodigo_Beneficio.Size = New System.Drawing.Size(51, 21)
        Me.TxtCodigo_Beneficio.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.GridItens)
        Me.GroupBox1.Controls.Add(Me.TxtEndImob)
        Me.GroupBox1.Controls.Add(Me.Label50)
        Me.GroupBox1.Controls.Add(Me.TxtNomeImob)
        Me.GroupBox1.Controls.Add(Me.TxtContriImob)
        Me.GroupBox1.Controls.Add(Me.Label49)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TxtCadastroImobiliario)
        Me.GroupBox1.Controls.Add(Me.Label48)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 232)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(648, 215)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Vinculo Cadastro Imobiliário"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(335, 76)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(118, 27)
        Me.Button3.TabIndex = 115
        Me.Button3.Text = "Excluir"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(193, 76)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(118, 27)
        Me.Button2.TabIndex = 114
        Me.Button2.Text = "Incluir"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cadastro, Me.endereco})
        Me.GridItens.Location = New System.Drawing.Point(9, 107)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(633, 104)
        Me.GridItens.TabIndex = 113
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        '
        'endereco
        '
        Me.endereco.HeaderText = "Endereço"
        Me.endereco.Name = "endereco"
        Me.endereco.ReadOnly = True
        Me.endereco.Width = 510
        '
        'TxtEndImob
        '
        Me.TxtEndImob.Enabled = False
        Me.TxtEndImob.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndImob.Location = New System.Drawing.Point(82, 49)
        Me.TxtEndImob.MaxLength = 10
        Me.TxtEndImob.Name = "TxtEndImob"
        Me.TxtEndImob.Size = New System.Drawing.Size(560, 24)
        Me.TxtEndImob.TabIndex = 27
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(6, 53)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(70, 16)
        Me.Label50.TabIndex = 28
        Me.Label50.Text = "Endereço:"
        '
        'TxtNomeImob
        '
        Me.TxtNomeImob.Enabled = False
        Me.TxtNomeImob.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNomeImob.Location = New System.Drawing.Point(402, 19)
        Me.TxtNomeImob.MaxLength = 10
        Me.TxtNomeImob.Name = "TxtNomeImob"
        Me.TxtNomeImob.Size = New System.Drawing.Size(240, 24)
        Me.TxtNomeImob.TabIndex = 26
        '
        'TxtContriImob
        '
        Me.TxtContriImob.Enabled = False
        Me.TxtContriImob.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContriImob.Location = New System.Drawing.Point(321, 19)
        Me.TxtContriImob.MaxLength = 10
        Me.TxtContriImob.Name = "TxtContriImob"
        Me.TxtContriImob.Size = New System.Drawing.Size(75, 24)
        Me.TxtContriImob.TabIndex = 24
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(237, 23)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(81, 16)
        Me.Label49.TabIndex = 25
        Me.Label49.Text = "Contribuinte:"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(206, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 18
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TxtCadastroImobiliario
        '
        Me.TxtCadastroImobiliario.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtCadastroImobiliario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroImobiliario.Location = New System.Drawing.Point(82, 18)
        Me.TxtCadastroImobiliario.MaxLength = 10
        Me.TxtCadastroImobiliario.Name = "TxtCadastroImobiliario"
        Me.TxtCadastroImobiliario.Size = New System.Drawing.Size(122, 24)
        Me.TxtCadastroImobiliario.TabIndex = 16
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(6, 23)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(75, 16)
        Me.Label48.TabIndex = 17
        Me.Label48.Text = "Cadastro:"
        '
        'TxtObservacoes
        '
        Me.TxtObservacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtObservacoes.Location = New System.Drawing.Point(6, 28)
        Me.TxtObservacoes.Multiline = True
        Me.TxtObservacoes.Name = "TxtObservacoes"
        Me.TxtObservacoes.Size = New System.Drawing.Size(648, 52)
        Me.TxtObservacoes.TabIndex = 18
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(3, 9)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(90, 16)
        Me.Label37.TabIndex = 17
        Me.Label37.Text = "Observações"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.DtGridConsumo)
        Me.TabPage3.Controls.Add(Me.Label51)
        Me.TabPage3.Controls.Add(Me.Label52)
        Me.TabPage3.Controls.Add(Me.Label53)
        Me.TabPage3.Controls.Add(Me.Label54)
        Me.TabPage3.Controls.Add(Me.Label55)
        Me.TabPage3.Controls.Add(Me.Label56)
        Me.TabPage3.Controls.Add(Me.Label57)
        Me.TabPage3.Controls.Add(Me.Label46)
        Me.TabPage3.Controls.Add(Me.Label44)
        Me.TabPage3.Controls.Add(Me.Label45)
        Me.TabPage3.Controls.Add(Me.Label42)
        Me.TabPage3.Controls.Add(Me.Label43)
        Me.TabPage3.Controls.Add(Me.Label41)
        Me.TabPage3.Controls.Add(Me.Label40)
        Me.TabPage3.Controls.Add(Me.Label39)
        Me.TabPage3.Controls.Add(Me.GraficoConsumo)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(660, 454)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Consumo"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'DtGridConsumo
        '
        Me.DtGridConsumo.AllowUserToAddRows = False
        Me.DtGridConsumo.AllowUserToDeleteRows = False
        Me.DtGridConsumo.AllowUserToResizeColumns = False
        Me.DtGridConsumo.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.DtGridConsumo.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.DtGridConsumo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGridConsumo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.exercicio, Me.mes, Me.leitura, Me.consumo, Me.media, Me.anormalidade})
        Me.DtGridConsumo.Location = New System.Drawing.Point(33, 7)
        Me.DtGridConsumo.MultiSelect = False
        Me.DtGridConsumo.Name = "DtGridConsumo"
        Me.DtGridConsumo.RowHeadersVisible = False
        Me.DtGridConsumo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGridConsumo.Size = New System.Drawing.Size(622, 198)
        Me.DtGridConsumo.TabIndex = 118
        '
        'exercicio
        '
        Me.exercicio.HeaderText = "Exercício"
        Me.exercicio.Name = "exercicio"
        Me.exercicio.ReadOnly = True
        Me.exercicio.Width = 70
        '
        'mes
        '
        Me.mes.HeaderText = "Mês"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Width = 40
        '
        'leitura
        '
        Me.leitura.HeaderText = "Leitura"
        Me.leitura.Name = "leitura"
        Me.leitura.Width = 130
        '
        'consumo
        '
        Me.consumo.HeaderText = "Consumo"
        Me.consumo.Name = "consumo"
        Me.consumo.ReadOnly = True
        Me.consumo.Width = 130
        '
        'media
        '
        Me.media.HeaderText = "Média"
        Me.media.Name = "media"
        Me.media.ReadOnly = True
        Me.media.ToolTipText = "0 - Dívida do Exercício / 1 - Parcelada / 2 - Reparcelada 3 - Reparcela..."
        Me.media.Width = 130
        '
        'anormalidade
        '
        Me.anormalidade.HeaderText = "Anormalidade"
        Me.anormalidade.Name = "anormalidade"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(6, 166)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(18, 16)
        Me.Label51.TabIndex = 125
        Me.Label51.Text = "A"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(6, 141)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(19, 16)
        Me.Label52.TabIndex = 124
        Me.Label52.Text = "R"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(6, 116)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(19, 16)
        Me.Label53.TabIndex = 123
        Me.Label53.Text = "U"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(6, 92)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(18, 16)
        Me.Label54.TabIndex = 122
        Me.Label54.Text = "T"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(9, 67)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(12, 16)
        Me.Label55.TabIndex = 121
        Me.Label55.Text = "I"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(6, 44)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(18, 16)
        Me.Label56.TabIndex = 120
        Me.Label56.Text = "E"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(7, 19)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(16, 16)
        Me.Label57.TabIndex = 119
        Me.Label57.Text = "L"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(6, 381)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(19, 16)
        Me.Label46.TabIndex = 9
        Me.Label46.Text = "O"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(6, 356)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(20, 16)
        Me.Label44.TabIndex = 8
        Me.Label44.Text = "M"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(6, 331)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(19, 16)
        Me.Label45.TabIndex = 7
        Me.Label45.Text = "U"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(7, 307)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(18, 16)
        Me.Label42.TabIndex = 6
        Me.Label42.Text = "S"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(6, 282)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(19, 16)
        Me.Label43.TabIndex = 5
        Me.Label43.Text = "N"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(6, 259)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(19, 16)
        Me.Label41.TabIndex = 4
        Me.Label41.Text = "O"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(6, 234)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(18, 16)
        Me.Label40.TabIndex = 3
        Me.Label40.Text = "C"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(268, 430)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(149, 16)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "Ano\Mês Referência"
        '
        'GraficoConsumo
        '
        Me.GraficoConsumo.DataBindings = Nothing
        Me.GraficoConsumo.Legend.Name = "Default Legend"
        Me.GraficoConsumo.Location = New System.Drawing.Point(32, 210)
        Me.GraficoConsumo.Name = "GraficoConsumo"
        Me.GraficoConsumo.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
        Me.GraficoConsumo.Size = New System.Drawing.Size(622, 213)
        Me.GraficoConsumo.TabIndex = 1
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Location = New System.Drawing.Point(715, 518)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(672, 487)
        Me.PainelConsulta.TabIndex = 22
        Me.PainelConsulta.Visible = False
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(6, 6)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(656, 474)
        Me.GridConsulta.TabIndex = 14
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsFind.FindNullPrompt = "Digite sua pesquisa"
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'FrmCadlig_Agua
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(676, 516)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Frame)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmCadlig_Agua"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Água - Cadastro de Ligação"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridBeneficios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DtGridConsumo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GraficoConsumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
