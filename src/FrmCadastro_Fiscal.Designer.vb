Partial Class FrmCadastro_Fiscal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCadastro_Fiscal))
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
        Me.btAlvara = New System.Windows.Forms.ToolStripButton()
        Me.BtObservacoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.importaPDF = New System.Windows.Forms.ToolStripButton()
        Me.BtAcessoInternet = New System.Windows.Forms.ToolStripButton()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.ChViaRapida = New System.Windows.Forms.CheckBox()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ChAtivas = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.ChPermissionario = New System.Windows.Forms.CheckBox()
        Me.btConsLogr = New System.Windows.Forms.Button()
        Me.CmbExigibilidade = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.ChSociedadeSimples = New System.Windows.Forms.CheckBox()
        Me.ChFora_Municipio = New System.Windows.Forms.CheckBox()
        Me.ChSimples = New System.Windows.Forms.CheckBox()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.CmbTipoCadastro = New System.Windows.Forms.ComboBox()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.TxtData_Mei_Simples = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.CmbNotaEletronica = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.CmbRegime = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Isencao = New System.Windows.Forms.ComboBox()
        Me.TxtData_Cancelamento = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtArea_Predio = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtQtd_Funcionario = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtCelular = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtTel_Comercial = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TxtTel_Residencial = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TxtInscr_Municipal = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtInscr_Estadual = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtRg = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtNomeFantasia = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtLogradouro = New System.Windows.Forms.TextBox()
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
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ChPiso = New System.Windows.Forms.CheckBox()
        Me.GridItensCalc = New System.Windows.Forms.DataGridView()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.item = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.piso = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CmbItem = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.BtExcluirRec = New System.Windows.Forms.Button()
        Me.BtIncluirRec = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtValorBase = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CmbTributo = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbSistema = New System.Windows.Forms.ComboBox()
        Me.TxtCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.CmbPessoa = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtData_Abertura = New System.Windows.Forms.DateTimePicker()
        Me.TxtRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.CmbAnexoSimples = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btnCNAEAdd = New System.Windows.Forms.Button()
        Me.GridCNAE = New System.Windows.Forms.DataGridView()
        Me.excluir = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cnae = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CNAE_desc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.cmbCNAE = New System.Windows.Forms.ComboBox()
        Me.txtCNAE = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.TxtHoraFerFin = New System.Windows.Forms.TextBox()
        Me.TxtHoraFerIni = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TxtHoraDomFin = New System.Windows.Forms.TextBox()
        Me.TxtHoraDomIni = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TxtHoraSabFin = New System.Windows.Forms.TextBox()
        Me.TxtHoraSabIni = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.CmbSocio = New System.Windows.Forms.ComboBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.TxtHorario_Func_Fin = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TxtHorario_Func_Ini = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Mensagem = New System.Windows.Forms.ComboBox()
        Me.TxtCodigo_Mensagem = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtEndereco_Entrega = New System.Windows.Forms.TextBox()
        Me.TxtCepEntrega = New System.Windows.Forms.MaskedTextBox()
        Me.CmbUfEntrega = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.CmbCidadeEntrega = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtBairroEntrega = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.TxtComplementoEntrega = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.TxtNumero_Entrega = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Escritorio = New System.Windows.Forms.ComboBox()
        Me.TxtAtividade_Principal = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.CmbAtividades = New System.Windows.Forms.ComboBox()
        Me.TxtAtividades = New System.Windows.Forms.TextBox()
        Me.btExcluirItem = New System.Windows.Forms.Button()
        Me.btIncluirItem = New System.Windows.Forms.Button()
        Me.CmbDescricaoItem = New System.Windows.Forms.ComboBox()
        Me.TxtItem = New System.Windows.Forms.TextBox()
        Me.TxtCpfCnpjItem = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtRazaoItem = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolBotoes.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GridItensCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.GridCNAE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripSeparator2, Me.btAlvara, Me.BtObservacoes, Me.ToolStripSeparator3, Me.importaPDF, Me.BtAcessoInternet})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(736, 25)
        Me.ToolBotoes.TabIndex = 24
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
        Me.BtProximo.ToolTipText = "Mover Próximo"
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
        'btAlvara
        '
        Me.btAlvara.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btAlvara.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btAlvara.Image = My.Resources.Resources.ico_imprimir
        Me.btAlvara.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btAlvara.Name = "btAlvara"
        Me.btAlvara.Size = New System.Drawing.Size(23, 22)
        Me.btAlvara.Text = "ToolStripButton1"
        Me.btAlvara.ToolTipText = "Clique para Impressão do Alvará"
        '
        'BtObservacoes
        '
        Me.BtObservacoes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtObservacoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtObservacoes.Image = My.Resources.Resources.marker_purple
        Me.BtObservacoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtObservacoes.Name = "BtObservacoes"
        Me.BtObservacoes.Size = New System.Drawing.Size(23, 22)
        Me.BtObservacoes.Text = "ToolStripButton1"
        Me.BtObservacoes.ToolTipText = "Observações Adicionais"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        'BtAcessoInternet
        '
        Me.BtAcessoInternet.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtAcessoInternet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtAcessoInternet.Image = My.Resources.Resources.ico_internet
        Me.BtAcessoInternet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtAcessoInternet.Name = "BtAcessoInternet"
        Me.BtAcessoInternet.Size = New System.Drawing.Size(23, 22)
        Me.BtAcessoInternet.Text = "ToolStripButton1"
        Me.BtAcessoInternet.ToolTipText = "Liberar Senha Acesso WEB"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.ChViaRapida)
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Controls.Add(Me.ChAtivas)
        Me.PainelConsulta.Location = New System.Drawing.Point(714, 25)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(725, 537)
        Me.PainelConsulta.TabIndex = 25
        Me.PainelConsulta.Visible = False
        '
        'ChViaRapida
        '
        Me.ChViaRapida.AutoSize = True
        Me.ChViaRapida.Location = New System.Drawing.Point(127, 5)
        Me.ChViaRapida.Name = "ChViaRapida"
        Me.ChViaRapida.Size = New System.Drawing.Size(177, 17)
        Me.ChViaRapida.TabIndex = 32
        Me.ChViaRapida.Text = "Importadas Via Rápida Empresa"
        Me.ChViaRapida.UseVisualStyleBackColor = True
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(6, 27)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(711, 497)
        Me.GridConsulta.TabIndex = 31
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
        'ChAtivas
        '
        Me.ChAtivas.AutoSize = True
        Me.ChAtivas.Location = New System.Drawing.Point(9, 5)
        Me.ChAtivas.Name = "ChAtivas"
        Me.ChAtivas.Size = New System.Drawing.Size(106, 17)
        Me.ChAtivas.TabIndex = 30
        Me.ChAtivas.Text = "Somente Ativa(s)"
        Me.ChAtivas.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(6, 28)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(719, 538)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Frame)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(711, 512)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tela 1"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.ChPermissionario)
        Me.Frame.Controls.Add(Me.btConsLogr)
        Me.Frame.Controls.Add(Me.CmbExigibilidade)
        Me.Frame.Controls.Add(Me.Label31)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.ChSociedadeSimples)
        Me.Frame.Controls.Add(Me.ChFora_Municipio)
        Me.Frame.Controls.Add(Me.ChSimples)
        Me.Frame.Controls.Add(Me.BtAdcContribuinte)
        Me.Frame.Controls.Add(Me.Button4)
        Me.Frame.Controls.Add(Me.Label21)
        Me.Frame.Controls.Add(Me.CmbTipoCadastro)
        Me.Frame.Controls.Add(Me.TxtConsulta)
        Me.Frame.Controls.Add(Me.TxtData_Mei_Simples)
        Me.Frame.Controls.Add(Me.Label33)
        Me.Frame.Controls.Add(Me.CmbNotaEletronica)
        Me.Frame.Controls.Add(Me.Label40)
        Me.Frame.Controls.Add(Me.CmbRegime)
        Me.Frame.Controls.Add(Me.Label39)
        Me.Frame.Controls.Add(Me.Label38)
        Me.Frame.Controls.Add(Me.CmbCodigo_Isencao)
        Me.Frame.Controls.Add(Me.TxtData_Cancelamento)
        Me.Frame.Controls.Add(Me.Label36)
        Me.Frame.Controls.Add(Me.TxtArea_Predio)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.TxtQtd_Funcionario)
        Me.Frame.Controls.Add(Me.Label12)
        Me.Frame.Controls.Add(Me.TxtCelular)
        Me.Frame.Controls.Add(Me.Label15)
        Me.Frame.Controls.Add(Me.TxtTel_Comercial)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.TxtTel_Residencial)
        Me.Frame.Controls.Add(Me.Label13)
        Me.Frame.Controls.Add(Me.TxtInscr_Municipal)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtInscr_Estadual)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.TxtRg)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtNomeFantasia)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.TxtLogradouro)
        Me.Frame.Controls.Add(Me.TxtCep)
        Me.Frame.Controls.Add(Me.CmbUf)
        Me.Frame.Controls.Add(Me.Label27)
        Me.Frame.Controls.Add(Me.Label28)
        Me.Frame.Controls.Add(Me.CmbCidade)
        Me.Frame.Controls.Add(Me.Label29)
        Me.Frame.Controls.Add(Me.TxtBairro)
        Me.Frame.Controls.Add(Me.Label26)
        Me.Frame.Controls.Add(Me.TxtComplemento)
        Me.Frame.Controls.Add(Me.Label25)
        Me.Frame.Controls.Add(Me.TxtNumero)
        Me.Frame.Controls.Add(Me.Label24)
        Me.Frame.Controls.Add(Me.Label23)
        Me.Frame.Controls.Add(Me.CmbLogradouro)
        Me.Frame.Controls.Add(Me.Panel3)
        Me.Frame.Controls.Add(Me.TxtCpfCnpj)
        Me.Frame.Controls.Add(Me.Label17)
        Me.Frame.Controls.Add(Me.CmbPessoa)
        Me.Frame.Controls.Add(Me.Label11)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Controls.Add(Me.TxtData_Abertura)
        Me.Frame.Controls.Add(Me.TxtRazaoSocial)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Location = New System.Drawing.Point(1, 3)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(710, 512)
        Me.Frame.TabIndex = 0
        '
        'ChPermissionario
        '
        Me.ChPermissionario.AutoSize = True
        Me.ChPermissionario.Location = New System.Drawing.Point(504, 335)
        Me.ChPermissionario.Name = "ChPermissionario"
        Me.ChPermissionario.Size = New System.Drawing.Size(200, 17)
        Me.ChPermissionario.TabIndex = 193
        Me.ChPermissionario.Text = "Permissionários de Serviços Públicos"
        Me.ChPermissionario.UseVisualStyleBackColor = True
        '
        'btConsLogr
        '
        Me.btConsLogr.Image = My.Resources.Resources.pesquisa
        Me.btConsLogr.Location = New System.Drawing.Point(434, 191)
        Me.btConsLogr.Name = "btConsLogr"
        Me.btConsLogr.Size = New System.Drawing.Size(25, 25)
        Me.btConsLogr.TabIndex = 192
        Me.btConsLogr.UseVisualStyleBackColor = True
        '
        'CmbExigibilidade
        '
        Me.CmbExigibilidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbExigibilidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbExigibilidade.FormattingEnabled = True
        Me.CmbExigibilidade.Items.AddRange(New Object() {"0 - Não Cadastrado", "1 - Exigível", "2 - Não Incidência", "3 - Isenção", "4 - Exportação", "5 - Imunidade", "6 - Exigibilidade Suspensa por Decisão Judicial", "7 - Exigibilidade Suspensa por Processo Administrativo"})
        Me.CmbExigibilidade.Location = New System.Drawing.Point(5, 330)
        Me.CmbExigibilidade.Name = "CmbExigibilidade"
        Me.CmbExigibilidade.Size = New System.Drawing.Size(307, 24)
        Me.CmbExigibilidade.TabIndex = 31
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(2, 311)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(110, 16)
        Me.Label31.TabIndex = 190
        Me.Label31.Text = "Exigibilidade ISS"
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(594, 3)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 188
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'ChSociedadeSimples
        '
        Me.ChSociedadeSimples.AutoSize = True
        Me.ChSociedadeSimples.Location = New System.Drawing.Point(341, 335)
        Me.ChSociedadeSimples.Name = "ChSociedadeSimples"
        Me.ChSociedadeSimples.Size = New System.Drawing.Size(116, 17)
        Me.ChSociedadeSimples.TabIndex = 33
        Me.ChSociedadeSimples.Text = "Sociedade Simples"
        Me.ChSociedadeSimples.UseVisualStyleBackColor = True
        Me.ChSociedadeSimples.Visible = False
        '
        'ChFora_Municipio
        '
        Me.ChFora_Municipio.AutoSize = True
        Me.ChFora_Municipio.Location = New System.Drawing.Point(504, 317)
        Me.ChFora_Municipio.Name = "ChFora_Municipio"
        Me.ChFora_Municipio.Size = New System.Drawing.Size(171, 17)
        Me.ChFora_Municipio.TabIndex = 34
        Me.ChFora_Municipio.Text = "Emp.\Prest. Fora do Município"
        Me.ChFora_Municipio.UseVisualStyleBackColor = True
        '
        'ChSimples
        '
        Me.ChSimples.AutoSize = True
        Me.ChSimples.Location = New System.Drawing.Point(341, 317)
        Me.ChSimples.Name = "ChSimples"
        Me.ChSimples.Size = New System.Drawing.Size(148, 17)
        Me.ChSimples.TabIndex = 32
        Me.ChSimples.Text = "Optante Simples Nacional"
        Me.ChSimples.UseVisualStyleBackColor = True
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(291, 5)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 25)
        Me.BtAdcContribuinte.TabIndex = 179
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(625, 3)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(79, 26)
        Me.Button4.TabIndex = 184
        Me.Button4.Text = "Carrega End."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(262, 125)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(113, 16)
        Me.Label21.TabIndex = 183
        Me.Label21.Text = "Tipo do Cadastro"
        '
        'CmbTipoCadastro
        '
        Me.CmbTipoCadastro.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTipoCadastro.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTipoCadastro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTipoCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTipoCadastro.FormattingEnabled = True
        Me.CmbTipoCadastro.Location = New System.Drawing.Point(265, 146)
        Me.CmbTipoCadastro.Name = "CmbTipoCadastro"
        Me.CmbTipoCadastro.Size = New System.Drawing.Size(173, 24)
        Me.CmbTipoCadastro.TabIndex = 14
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(181, 28)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(26, 20)
        Me.TxtConsulta.TabIndex = 181
        Me.TxtConsulta.Visible = False
        '
        'TxtData_Mei_Simples
        '
        Me.TxtData_Mei_Simples.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtData_Mei_Simples.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Mei_Simples.Location = New System.Drawing.Point(391, 98)
        Me.TxtData_Mei_Simples.MaxLength = 100
        Me.TxtData_Mei_Simples.Name = "TxtData_Mei_Simples"
        Me.TxtData_Mei_Simples.Size = New System.Drawing.Size(86, 24)
        Me.TxtData_Mei_Simples.TabIndex = 9
        Me.TxtData_Mei_Simples.Text = "99/99/9999"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(384, 79)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(102, 16)
        Me.Label33.TabIndex = 180
        Me.Label33.Text = "Dt. Simples/Mei"
        '
        'CmbNotaEletronica
        '
        Me.CmbNotaEletronica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbNotaEletronica.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbNotaEletronica.FormattingEnabled = True
        Me.CmbNotaEletronica.Items.AddRange(New Object() {"Sim", "Não"})
        Me.CmbNotaEletronica.Location = New System.Drawing.Point(260, 285)
        Me.CmbNotaEletronica.Name = "CmbNotaEletronica"
        Me.CmbNotaEletronica.Size = New System.Drawing.Size(52, 24)
        Me.CmbNotaEletronica.TabIndex = 28
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(236, 267)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(100, 16)
        Me.Label40.TabIndex = 178
        Me.Label40.Text = "Nota Eletrônica"
        '
        'CmbRegime
        '
        Me.CmbRegime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbRegime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbRegime.FormattingEnabled = True
        Me.CmbRegime.Items.AddRange(New Object() {"MEI", "OUTROS", "SIMPLES NACIONAL", "FIXO ANUAL", "AUTONOMO", "MICROEMPRESA MUNICIPAL", "ESTIMATIVA", "SOCIEDADE DE PROFISSIONAIS", "COOPERATIVA", "MICROEMPRESÁRIO E EMPRESA DE PEQUENO PORTE (ME EPP)"})
        Me.CmbRegime.Location = New System.Drawing.Point(341, 285)
        Me.CmbRegime.Name = "CmbRegime"
        Me.CmbRegime.Size = New System.Drawing.Size(175, 24)
        Me.CmbRegime.TabIndex = 29
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(338, 266)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(56, 16)
        Me.Label39.TabIndex = 176
        Me.Label39.Text = "Regime"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(522, 266)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(119, 16)
        Me.Label38.TabIndex = 174
        Me.Label38.Text = "Isenção / Situação"
        '
        'CmbCodigo_Isencao
        '
        Me.CmbCodigo_Isencao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Isencao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Isencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Isencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Isencao.FormattingEnabled = True
        Me.CmbCodigo_Isencao.Location = New System.Drawing.Point(525, 285)
        Me.CmbCodigo_Isencao.Name = "CmbCodigo_Isencao"
        Me.CmbCodigo_Isencao.Size = New System.Drawing.Size(178, 24)
        Me.CmbCodigo_Isencao.TabIndex = 30
        '
        'TxtData_Cancelamento
        '
        Me.TxtData_Cancelamento.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtData_Cancelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Cancelamento.Location = New System.Drawing.Point(287, 98)
        Me.TxtData_Cancelamento.MaxLength = 10
        Me.TxtData_Cancelamento.Name = "TxtData_Cancelamento"
        Me.TxtData_Cancelamento.Size = New System.Drawing.Size(86, 24)
        Me.TxtData_Cancelamento.TabIndex = 8
        Me.TxtData_Cancelamento.Text = "99/99/9999"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(280, 79)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(96, 16)
        Me.Label36.TabIndex = 172
        Me.Label36.Text = "Encerrada em:"
        '
        'TxtArea_Predio
        '
        Me.TxtArea_Predio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtArea_Predio.Location = New System.Drawing.Point(581, 98)
        Me.TxtArea_Predio.MaxLength = 15
        Me.TxtArea_Predio.Name = "TxtArea_Predio"
        Me.TxtArea_Predio.Size = New System.Drawing.Size(122, 24)
        Me.TxtArea_Predio.TabIndex = 11
        Me.TxtArea_Predio.Text = "0,00"
        Me.TxtArea_Predio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(574, 79)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(131, 16)
        Me.Label16.TabIndex = 170
        Me.Label16.Text = "Área Total do Estab."
        '
        'TxtQtd_Funcionario
        '
        Me.TxtQtd_Funcionario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQtd_Funcionario.Location = New System.Drawing.Point(519, 98)
        Me.TxtQtd_Funcionario.MaxLength = 10
        Me.TxtQtd_Funcionario.Name = "TxtQtd_Funcionario"
        Me.TxtQtd_Funcionario.Size = New System.Drawing.Size(39, 24)
        Me.TxtQtd_Funcionario.TabIndex = 10
        Me.TxtQtd_Funcionario.Text = "999"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(500, 79)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 16)
        Me.Label12.TabIndex = 168
        Me.Label12.Text = "Qtd. Func."
        '
        'TxtCelular
        '
        Me.TxtCelular.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCelular.Location = New System.Drawing.Point(122, 285)
        Me.TxtCelular.MaxLength = 14
        Me.TxtCelular.Name = "TxtCelular"
        Me.TxtCelular.Size = New System.Drawing.Size(111, 24)
        Me.TxtCelular.TabIndex = 27
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(119, 266)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 16)
        Me.Label15.TabIndex = 166
        Me.Label15.Text = "Celular"
        '
        'TxtTel_Comercial
        '
        Me.TxtTel_Comercial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTel_Comercial.Location = New System.Drawing.Point(5, 285)
        Me.TxtTel_Comercial.MaxLength = 14
        Me.TxtTel_Comercial.Name = "TxtTel_Comercial"
        Me.TxtTel_Comercial.Size = New System.Drawing.Size(111, 24)
        Me.TxtTel_Comercial.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 266)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 16)
        Me.Label14.TabIndex = 165
        Me.Label14.Text = "Fone Comercial"
        '
        'TxtTel_Residencial
        '
        Me.TxtTel_Residencial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTel_Residencial.Location = New System.Drawing.Point(603, 238)
        Me.TxtTel_Residencial.MaxLength = 14
        Me.TxtTel_Residencial.Name = "TxtTel_Residencial"
        Me.TxtTel_Residencial.Size = New System.Drawing.Size(100, 24)
        Me.TxtTel_Residencial.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(600, 219)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 16)
        Me.Label13.TabIndex = 164
        Me.Label13.Text = "Fone Resid."
        '
        'TxtInscr_Municipal
        '
        Me.TxtInscr_Municipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInscr_Municipal.Location = New System.Drawing.Point(586, 146)
        Me.TxtInscr_Municipal.MaxLength = 20
        Me.TxtInscr_Municipal.Name = "TxtInscr_Municipal"
        Me.TxtInscr_Municipal.Size = New System.Drawing.Size(118, 24)
        Me.TxtInscr_Municipal.TabIndex = 16
        Me.TxtInscr_Municipal.Text = "99999999999999"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(582, 127)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 16)
        Me.Label8.TabIndex = 160
        Me.Label8.Text = "Inscrição Municipal"
        '
        'TxtInscr_Estadual
        '
        Me.TxtInscr_Estadual.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInscr_Estadual.Location = New System.Drawing.Point(444, 146)
        Me.TxtInscr_Estadual.MaxLength = 20
        Me.TxtInscr_Estadual.Name = "TxtInscr_Estadual"
        Me.TxtInscr_Estadual.Size = New System.Drawing.Size(136, 24)
        Me.TxtInscr_Estadual.TabIndex = 15
        Me.TxtInscr_Estadual.Text = "99999999999999999999"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(440, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 16)
        Me.Label7.TabIndex = 158
        Me.Label7.Text = "Inscrição Estadual"
        '
        'TxtRg
        '
        Me.TxtRg.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRg.Location = New System.Drawing.Point(136, 146)
        Me.TxtRg.MaxLength = 14
        Me.TxtRg.Name = "TxtRg"
        Me.TxtRg.Size = New System.Drawing.Size(123, 24)
        Me.TxtRg.TabIndex = 13
        Me.TxtRg.Text = "99999999999999"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(133, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 16)
        Me.Label4.TabIndex = 156
        Me.Label4.Text = "RG"
        '
        'TxtNomeFantasia
        '
        Me.TxtNomeFantasia.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNomeFantasia.Location = New System.Drawing.Point(372, 51)
        Me.TxtNomeFantasia.MaxLength = 200
        Me.TxtNomeFantasia.Name = "TxtNomeFantasia"
        Me.TxtNomeFantasia.Size = New System.Drawing.Size(331, 24)
        Me.TxtNomeFantasia.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(369, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 16)
        Me.Label6.TabIndex = 152
        Me.Label6.Text = "Nome Fantasia"
        '
        'TxtLogradouro
        '
        Me.TxtLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLogradouro.Location = New System.Drawing.Point(4, 192)
        Me.TxtLogradouro.MaxLength = 10
        Me.TxtLogradouro.Name = "TxtLogradouro"
        Me.TxtLogradouro.Size = New System.Drawing.Size(53, 24)
        Me.TxtLogradouro.TabIndex = 17
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(519, 238)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(78, 24)
        Me.TxtCep.TabIndex = 24
        '
        'CmbUf
        '
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUf.FormattingEnabled = True
        Me.CmbUf.Location = New System.Drawing.Point(206, 238)
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.Size = New System.Drawing.Size(46, 24)
        Me.CmbUf.TabIndex = 22
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(516, 220)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 16)
        Me.Label27.TabIndex = 149
        Me.Label27.Text = "CEP"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(203, 220)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 16)
        Me.Label28.TabIndex = 148
        Me.Label28.Text = "UF"
        '
        'CmbCidade
        '
        Me.CmbCidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidade.FormattingEnabled = True
        Me.CmbCidade.Location = New System.Drawing.Point(259, 238)
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.Size = New System.Drawing.Size(254, 24)
        Me.CmbCidade.TabIndex = 23
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(256, 220)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 16)
        Me.Label29.TabIndex = 147
        Me.Label29.Text = "Cidade"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(3, 238)
        Me.TxtBairro.MaxLength = 200
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(194, 24)
        Me.TxtBairro.TabIndex = 21
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(0, 220)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 16)
        Me.Label26.TabIndex = 146
        Me.Label26.Text = "Bairro"
        '
        'TxtComplemento
        '
        Me.TxtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento.Location = New System.Drawing.Point(530, 192)
        Me.TxtComplemento.MaxLength = 200
        Me.TxtComplemento.Name = "TxtComplemento"
        Me.TxtComplemento.Size = New System.Drawing.Size(173, 24)
        Me.TxtComplemento.TabIndex = 20
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(527, 173)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(92, 16)
        Me.Label25.TabIndex = 145
        Me.Label25.Text = "Complemento"
        '
        'TxtNumero
        '
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(464, 192)
        Me.TxtNumero.MaxLength = 10
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(59, 24)
        Me.TxtNumero.TabIndex = 19
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(461, 173)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 16)
        Me.Label24.TabIndex = 144
        Me.Label24.Text = "Número"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(0, 173)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(171, 16)
        Me.Label23.TabIndex = 143
        Me.Label23.Text = "Endereço Estabelecimento"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.Location = New System.Drawing.Point(63, 192)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(368, 24)
        Me.CmbLogradouro.TabIndex = 18
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Silver
        Me.Panel3.Controls.Add(Me.Label22)
        Me.Panel3.Controls.Add(Me.ChPiso)
        Me.Panel3.Controls.Add(Me.GridItensCalc)
        Me.Panel3.Controls.Add(Me.CmbItem)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Controls.Add(Me.BtExcluirRec)
        Me.Panel3.Controls.Add(Me.BtIncluirRec)
        Me.Panel3.Controls.Add(Me.Label20)
        Me.Panel3.Controls.Add(Me.TxtValorBase)
        Me.Panel3.Controls.Add(Me.Label18)
        Me.Panel3.Controls.Add(Me.CmbTributo)
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.CmbSistema)
        Me.Panel3.Location = New System.Drawing.Point(0, 358)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(703, 145)
        Me.Panel3.TabIndex = 150
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(595, 3)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 149
        Me.Label22.Text = "Calc. Piso"
        '
        'ChPiso
        '
        Me.ChPiso.AutoSize = True
        Me.ChPiso.Location = New System.Drawing.Point(613, 25)
        Me.ChPiso.Name = "ChPiso"
        Me.ChPiso.Size = New System.Drawing.Size(15, 14)
        Me.ChPiso.TabIndex = 122
        Me.ToolTip1.SetToolTip(Me.ChPiso, "Calcula o valor em cima do piso salarial do item!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.ChPiso.UseVisualStyleBackColor = True
        '
        'GridItensCalc
        '
        Me.GridItensCalc.AllowUserToAddRows = False
        Me.GridItensCalc.AllowUserToDeleteRows = False
        Me.GridItensCalc.AllowUserToResizeColumns = False
        Me.GridItensCalc.AllowUserToResizeRows = False
        Me.GridItensCalc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItensCalc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sistema, Me.tributo, Me.item, Me.descricao, Me.valor, Me.piso})
        Me.GridItensCalc.Location = New System.Drawing.Point(5, 45)
        Me.GridItensCalc.MultiSelect = False
        Me.GridItensCalc.Name = "GridItensCalc"
        Me.GridItensCalc.ReadOnly = True
        Me.GridItensCalc.RowHeadersVisible = False
        Me.GridItensCalc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItensCalc.Size = New System.Drawing.Size(695, 96)
        Me.GridItensCalc.TabIndex = 147
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'tributo
        '
        Me.tributo.HeaderText = "Tributo"
        Me.tributo.Name = "tributo"
        Me.tributo.ReadOnly = True
        Me.tributo.Width = 50
        '
        'item
        '
        Me.item.HeaderText = "Item"
        Me.item.Name = "item"
        Me.item.ReadOnly = True
        Me.item.Width = 80
        '
        'descricao
        '
        Me.descricao.HeaderText = "Descrição"
        Me.descricao.Name = "descricao"
        Me.descricao.ReadOnly = True
        Me.descricao.Width = 330
        '
        'valor
        '
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        '
        'piso
        '
        Me.piso.HeaderText = "Piso Sal."
        Me.piso.Name = "piso"
        Me.piso.ReadOnly = True
        Me.piso.Width = 70
        '
        'CmbItem
        '
        Me.CmbItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbItem.FormattingEnabled = True
        Me.CmbItem.Location = New System.Drawing.Point(265, 19)
        Me.CmbItem.Name = "CmbItem"
        Me.CmbItem.Size = New System.Drawing.Size(248, 24)
        Me.CmbItem.TabIndex = 146
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(262, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(27, 13)
        Me.Label19.TabIndex = 144
        Me.Label19.Text = "Item"
        '
        'BtExcluirRec
        '
        Me.BtExcluirRec.Image = My.Resources.Resources.excluir1
        Me.BtExcluirRec.Location = New System.Drawing.Point(675, 16)
        Me.BtExcluirRec.Name = "BtExcluirRec"
        Me.BtExcluirRec.Size = New System.Drawing.Size(25, 27)
        Me.BtExcluirRec.TabIndex = 142
        Me.BtExcluirRec.UseVisualStyleBackColor = True
        '
        'BtIncluirRec
        '
        Me.BtIncluirRec.Image = My.Resources.Resources.incluir_off
        Me.BtIncluirRec.Location = New System.Drawing.Point(650, 16)
        Me.BtIncluirRec.Name = "BtIncluirRec"
        Me.BtIncluirRec.Size = New System.Drawing.Size(25, 27)
        Me.BtIncluirRec.TabIndex = 123
        Me.BtIncluirRec.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(537, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(58, 13)
        Me.Label20.TabIndex = 122
        Me.Label20.Text = "Valor Base"
        '
        'TxtValorBase
        '
        Me.TxtValorBase.Enabled = False
        Me.TxtValorBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtValorBase.Location = New System.Drawing.Point(519, 19)
        Me.TxtValorBase.MaxLength = 15
        Me.TxtValorBase.Name = "TxtValorBase"
        Me.TxtValorBase.Size = New System.Drawing.Size(72, 24)
        Me.TxtValorBase.TabIndex = 121
        Me.TxtValorBase.Text = "0,00"
        Me.TxtValorBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(110, 3)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 118
        Me.Label18.Text = "Tributo"
        '
        'CmbTributo
        '
        Me.CmbTributo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbTributo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbTributo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTributo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbTributo.FormattingEnabled = True
        Me.CmbTributo.Location = New System.Drawing.Point(111, 19)
        Me.CmbTributo.Name = "CmbTributo"
        Me.CmbTributo.Size = New System.Drawing.Size(148, 24)
        Me.CmbTributo.TabIndex = 117
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 13)
        Me.Label10.TabIndex = 116
        Me.Label10.Text = "Sistema"
        '
        'CmbSistema
        '
        Me.CmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSistema.FormattingEnabled = True
        Me.CmbSistema.Location = New System.Drawing.Point(5, 19)
        Me.CmbSistema.Name = "CmbSistema"
        Me.CmbSistema.Size = New System.Drawing.Size(100, 24)
        Me.CmbSistema.TabIndex = 115
        '
        'TxtCpfCnpj
        '
        Me.TxtCpfCnpj.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpj.Location = New System.Drawing.Point(4, 146)
        Me.TxtCpfCnpj.MaxLength = 14
        Me.TxtCpfCnpj.Name = "TxtCpfCnpj"
        Me.TxtCpfCnpj.Size = New System.Drawing.Size(126, 24)
        Me.TxtCpfCnpj.TabIndex = 12
        Me.TxtCpfCnpj.Text = "99999999999999"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(1, 127)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(73, 16)
        Me.Label17.TabIndex = 142
        Me.Label17.Text = "CPF/CNPJ"
        '
        'CmbPessoa
        '
        Me.CmbPessoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbPessoa.FormattingEnabled = True
        Me.CmbPessoa.Items.AddRange(New Object() {"F - Física", "J - Jurídica"})
        Me.CmbPessoa.Location = New System.Drawing.Point(4, 98)
        Me.CmbPessoa.Name = "CmbPessoa"
        Me.CmbPessoa.Size = New System.Drawing.Size(150, 24)
        Me.CmbPessoa.TabIndex = 6
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(1, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(55, 16)
        Me.Label11.TabIndex = 141
        Me.Label11.Text = "Pessoa"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(157, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 16)
        Me.Label2.TabIndex = 140
        Me.Label2.Text = "Data de Abertura"
        '
        'TxtData_Abertura
        '
        Me.TxtData_Abertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Abertura.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtData_Abertura.Location = New System.Drawing.Point(160, 98)
        Me.TxtData_Abertura.Name = "TxtData_Abertura"
        Me.TxtData_Abertura.Size = New System.Drawing.Size(119, 24)
        Me.TxtData_Abertura.TabIndex = 7
        '
        'TxtRazaoSocial
        '
        Me.TxtRazaoSocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazaoSocial.Location = New System.Drawing.Point(4, 51)
        Me.TxtRazaoSocial.MaxLength = 200
        Me.TxtRazaoSocial.Name = "TxtRazaoSocial"
        Me.TxtRazaoSocial.Size = New System.Drawing.Size(362, 24)
        Me.TxtRazaoSocial.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 16)
        Me.Label1.TabIndex = 138
        Me.Label1.Text = "Razão Social"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(321, 4)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(270, 24)
        Me.CmbContribuinte.TabIndex = 3
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(228, 5)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(61, 24)
        Me.TxtContribuinte.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(152, 9)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 134
        Me.Label9.Text = "Contribuinte"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(64, 3)
        Me.TxtCadastro.MaxLength = 10
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(86, 24)
        Me.TxtCadastro.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 16)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "Cadastro:"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Frame1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(711, 512)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tela 2"
        '
        'Frame1
        '
        Me.Frame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame1.Controls.Add(Me.CmbAnexoSimples)
        Me.Frame1.Controls.Add(Me.Label30)
        Me.Frame1.Controls.Add(Me.btnCNAEAdd)
        Me.Frame1.Controls.Add(Me.GridCNAE)
        Me.Frame1.Controls.Add(Me.Label63)
        Me.Frame1.Controls.Add(Me.cmbCNAE)
        Me.Frame1.Controls.Add(Me.txtCNAE)
        Me.Frame1.Controls.Add(Me.Label60)
        Me.Frame1.Controls.Add(Me.Label57)
        Me.Frame1.Controls.Add(Me.Label35)
        Me.Frame1.Controls.Add(Me.Label56)
        Me.Frame1.Controls.Add(Me.TxtHoraFerFin)
        Me.Frame1.Controls.Add(Me.TxtHoraFerIni)
        Me.Frame1.Controls.Add(Me.Label55)
        Me.Frame1.Controls.Add(Me.TxtHoraDomFin)
        Me.Frame1.Controls.Add(Me.TxtHoraDomIni)
        Me.Frame1.Controls.Add(Me.Label54)
        Me.Frame1.Controls.Add(Me.TxtHoraSabFin)
        Me.Frame1.Controls.Add(Me.TxtHoraSabIni)
        Me.Frame1.Controls.Add(Me.GroupBox2)
        Me.Frame1.Controls.Add(Me.Label52)
        Me.Frame1.Controls.Add(Me.TxtHorario_Func_Fin)
        Me.Frame1.Controls.Add(Me.Label34)
        Me.Frame1.Controls.Add(Me.TxtHorario_Func_Ini)
        Me.Frame1.Controls.Add(Me.Label51)
        Me.Frame1.Controls.Add(Me.CmbCodigo_Mensagem)
        Me.Frame1.Controls.Add(Me.TxtCodigo_Mensagem)
        Me.Frame1.Controls.Add(Me.Panel2)
        Me.Frame1.Controls.Add(Me.Label43)
        Me.Frame1.Controls.Add(Me.CmbCodigo_Escritorio)
        Me.Frame1.Controls.Add(Me.TxtAtividade_Principal)
        Me.Frame1.Controls.Add(Me.Label37)
        Me.Frame1.Location = New System.Drawing.Point(4, 4)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(706, 505)
        Me.Frame1.TabIndex = 0
        '
        'CmbAnexoSimples
        '
        Me.CmbAnexoSimples.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAnexoSimples.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAnexoSimples.FormattingEnabled = True
        Me.CmbAnexoSimples.Items.AddRange(New Object() {"Não Classificada", "Anexo I", "Anexo II", "Anexo III", "Anexo IV", "Anexo V"})
        Me.CmbAnexoSimples.Location = New System.Drawing.Point(515, 22)
        Me.CmbAnexoSimples.Name = "CmbAnexoSimples"
        Me.CmbAnexoSimples.Size = New System.Drawing.Size(150, 24)
        Me.CmbAnexoSimples.TabIndex = 126
        Me.ToolTip1.SetToolTip(Me.CmbAnexoSimples, "Campo usado para cálculo da aliquota do simples nacional na impressão da nota de p" &
        "restação de serviço")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(512, 3)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(161, 16)
        Me.Label30.TabIndex = 162
        Me.Label30.Text = "Tabela Simples Nacional"
        '
        'btnCNAEAdd
        '
        Me.btnCNAEAdd.Image = My.Resources.Resources.incluir_off
        Me.btnCNAEAdd.Location = New System.Drawing.Point(671, 74)
        Me.btnCNAEAdd.Name = "btnCNAEAdd"
        Me.btnCNAEAdd.Size = New System.Drawing.Size(28, 23)
        Me.btnCNAEAdd.TabIndex = 129
        Me.btnCNAEAdd.UseVisualStyleBackColor = True
        '
        'GridCNAE
        '
        Me.GridCNAE.AllowUserToAddRows = False
        Me.GridCNAE.AllowUserToDeleteRows = False
        Me.GridCNAE.AllowUserToResizeColumns = False
        Me.GridCNAE.AllowUserToResizeRows = False
        Me.GridCNAE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCNAE.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.excluir, Me.cnae, Me.CNAE_desc})
        Me.GridCNAE.Location = New System.Drawing.Point(6, 103)
        Me.GridCNAE.Name = "GridCNAE"
        Me.GridCNAE.ReadOnly = True
        Me.GridCNAE.RowHeadersVisible = False
        Me.GridCNAE.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GridCNAE.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridCNAE.Size = New System.Drawing.Size(691, 89)
        Me.GridCNAE.TabIndex = 159
        '
        'excluir
        '
        Me.excluir.HeaderText = ""
        Me.excluir.Image = My.Resources.Resources.excluir
        Me.excluir.Name = "excluir"
        Me.excluir.ReadOnly = True
        Me.excluir.Width = 30
        '
        'cnae
        '
        Me.cnae.HeaderText = "CNAE"
        Me.cnae.Name = "cnae"
        Me.cnae.ReadOnly = True
        '
        'CNAE_desc
        '
        Me.CNAE_desc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CNAE_desc.HeaderText = "Descrição"
        Me.CNAE_desc.Name = "CNAE_desc"
        Me.CNAE_desc.ReadOnly = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(3, 54)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(40, 16)
        Me.Label63.TabIndex = 158
        Me.Label63.Text = "Cnae"
        '
        'cmbCNAE
        '
        Me.cmbCNAE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbCNAE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbCNAE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCNAE.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCNAE.FormattingEnabled = True
        Me.cmbCNAE.Location = New System.Drawing.Point(107, 73)
        Me.cmbCNAE.Name = "cmbCNAE"
        Me.cmbCNAE.Size = New System.Drawing.Size(558, 24)
        Me.cmbCNAE.TabIndex = 128
        '
        'txtCNAE
        '
        Me.txtCNAE.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCNAE.Location = New System.Drawing.Point(6, 73)
        Me.txtCNAE.MaxLength = 10
        Me.txtCNAE.Name = "txtCNAE"
        Me.txtCNAE.Size = New System.Drawing.Size(96, 24)
        Me.txtCNAE.TabIndex = 127
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(553, 196)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(126, 16)
        Me.Label60.TabIndex = 155
        Me.Label60.Text = "Hora Func.  Feriado"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(379, 195)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(134, 16)
        Me.Label57.TabIndex = 154
        Me.Label57.Text = "Hora Func.  Domingo"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(196, 196)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(128, 16)
        Me.Label35.TabIndex = 153
        Me.Label35.Text = "Hora Func.  Sábado"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(601, 220)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(27, 16)
        Me.Label56.TabIndex = 152
        Me.Label56.Text = "até"
        '
        'TxtHoraFerFin
        '
        Me.TxtHoraFerFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHoraFerFin.Location = New System.Drawing.Point(628, 215)
        Me.TxtHoraFerFin.MaxLength = 5
        Me.TxtHoraFerFin.Name = "TxtHoraFerFin"
        Me.TxtHoraFerFin.Size = New System.Drawing.Size(62, 24)
        Me.TxtHoraFerFin.TabIndex = 138
        '
        'TxtHoraFerIni
        '
        Me.TxtHoraFerIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHoraFerIni.Location = New System.Drawing.Point(541, 215)
        Me.TxtHoraFerIni.MaxLength = 5
        Me.TxtHoraFerIni.Name = "TxtHoraFerIni"
        Me.TxtHoraFerIni.Size = New System.Drawing.Size(62, 24)
        Me.TxtHoraFerIni.TabIndex = 137
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(428, 220)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(27, 16)
        Me.Label55.TabIndex = 149
        Me.Label55.Text = "até"
        '
        'TxtHoraDomFin
        '
        Me.TxtHoraDomFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHoraDomFin.Location = New System.Drawing.Point(455, 215)
        Me.TxtHoraDomFin.MaxLength = 5
        Me.TxtHoraDomFin.Name = "TxtHoraDomFin"
        Me.TxtHoraDomFin.Size = New System.Drawing.Size(62, 24)
        Me.TxtHoraDomFin.TabIndex = 136
        '
        'TxtHoraDomIni
        '
        Me.TxtHoraDomIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHoraDomIni.Location = New System.Drawing.Point(366, 215)
        Me.TxtHoraDomIni.MaxLength = 5
        Me.TxtHoraDomIni.Name = "TxtHoraDomIni"
        Me.TxtHoraDomIni.Size = New System.Drawing.Size(62, 24)
        Me.TxtHoraDomIni.TabIndex = 135
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(248, 220)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(27, 16)
        Me.Label54.TabIndex = 146
        Me.Label54.Text = "até"
        '
        'TxtHoraSabFin
        '
        Me.TxtHoraSabFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHoraSabFin.Location = New System.Drawing.Point(276, 215)
        Me.TxtHoraSabFin.MaxLength = 5
        Me.TxtHoraSabFin.Name = "TxtHoraSabFin"
        Me.TxtHoraSabFin.Size = New System.Drawing.Size(62, 24)
        Me.TxtHoraSabFin.TabIndex = 134
        '
        'TxtHoraSabIni
        '
        Me.TxtHoraSabIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHoraSabIni.Location = New System.Drawing.Point(184, 215)
        Me.TxtHoraSabIni.MaxLength = 5
        Me.TxtHoraSabIni.Name = "TxtHoraSabIni"
        Me.TxtHoraSabIni.Size = New System.Drawing.Size(62, 24)
        Me.TxtHoraSabIni.TabIndex = 133
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.CmbSocio)
        Me.GroupBox2.Controls.Add(Me.GridItens)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 392)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(693, 108)
        Me.GroupBox2.TabIndex = 143
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sócios"
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir1
        Me.Button3.Location = New System.Drawing.Point(656, 11)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 27)
        Me.Button3.TabIndex = 140
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off
        Me.Button2.Location = New System.Drawing.Point(625, 11)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 27)
        Me.Button2.TabIndex = 139
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(4, 17)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(81, 16)
        Me.Label53.TabIndex = 138
        Me.Label53.Text = "Contribuinte:"
        '
        'CmbSocio
        '
        Me.CmbSocio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSocio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSocio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSocio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSocio.FormattingEnabled = True
        Me.CmbSocio.Location = New System.Drawing.Point(91, 12)
        Me.CmbSocio.Name = "CmbSocio"
        Me.CmbSocio.Size = New System.Drawing.Size(528, 24)
        Me.CmbSocio.TabIndex = 114
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.contribuinte, Me.nome})
        Me.GridItens.Location = New System.Drawing.Point(6, 41)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(675, 61)
        Me.GridItens.TabIndex = 113
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Cód. Contrib."
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        '
        'nome
        '
        Me.nome.HeaderText = "Nome"
        Me.nome.Name = "nome"
        Me.nome.ReadOnly = True
        Me.nome.Width = 550
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(69, 220)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(27, 16)
        Me.Label52.TabIndex = 141
        Me.Label52.Text = "até"
        '
        'TxtHorario_Func_Fin
        '
        Me.TxtHorario_Func_Fin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHorario_Func_Fin.Location = New System.Drawing.Point(99, 215)
        Me.TxtHorario_Func_Fin.MaxLength = 5
        Me.TxtHorario_Func_Fin.Name = "TxtHorario_Func_Fin"
        Me.TxtHorario_Func_Fin.Size = New System.Drawing.Size(62, 24)
        Me.TxtHorario_Func_Fin.TabIndex = 132
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(4, 196)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(163, 16)
        Me.Label34.TabIndex = 139
        Me.Label34.Text = "Hora Func.  Meio Semana"
        '
        'TxtHorario_Func_Ini
        '
        Me.TxtHorario_Func_Ini.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtHorario_Func_Ini.Location = New System.Drawing.Point(6, 215)
        Me.TxtHorario_Func_Ini.MaxLength = 5
        Me.TxtHorario_Func_Ini.Name = "TxtHorario_Func_Ini"
        Me.TxtHorario_Func_Ini.Size = New System.Drawing.Size(62, 24)
        Me.TxtHorario_Func_Ini.TabIndex = 131
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(4, 346)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(79, 16)
        Me.Label51.TabIndex = 137
        Me.Label51.Text = "Mensagens"
        '
        'CmbCodigo_Mensagem
        '
        Me.CmbCodigo_Mensagem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Mensagem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Mensagem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Mensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Mensagem.FormattingEnabled = True
        Me.CmbCodigo_Mensagem.Location = New System.Drawing.Point(89, 365)
        Me.CmbCodigo_Mensagem.Name = "CmbCodigo_Mensagem"
        Me.CmbCodigo_Mensagem.Size = New System.Drawing.Size(324, 24)
        Me.CmbCodigo_Mensagem.TabIndex = 141
        '
        'TxtCodigo_Mensagem
        '
        Me.TxtCodigo_Mensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigo_Mensagem.Location = New System.Drawing.Point(7, 365)
        Me.TxtCodigo_Mensagem.MaxLength = 10
        Me.TxtCodigo_Mensagem.Name = "TxtCodigo_Mensagem"
        Me.TxtCodigo_Mensagem.Size = New System.Drawing.Size(76, 24)
        Me.TxtCodigo_Mensagem.TabIndex = 140
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Panel2.Controls.Add(Me.TxtEndereco_Entrega)
        Me.Panel2.Controls.Add(Me.TxtCepEntrega)
        Me.Panel2.Controls.Add(Me.CmbUfEntrega)
        Me.Panel2.Controls.Add(Me.Label44)
        Me.Panel2.Controls.Add(Me.Label45)
        Me.Panel2.Controls.Add(Me.CmbCidadeEntrega)
        Me.Panel2.Controls.Add(Me.Label46)
        Me.Panel2.Controls.Add(Me.TxtBairroEntrega)
        Me.Panel2.Controls.Add(Me.Label47)
        Me.Panel2.Controls.Add(Me.TxtComplementoEntrega)
        Me.Panel2.Controls.Add(Me.Label48)
        Me.Panel2.Controls.Add(Me.TxtNumero_Entrega)
        Me.Panel2.Controls.Add(Me.Label49)
        Me.Panel2.Controls.Add(Me.Label50)
        Me.Panel2.Location = New System.Drawing.Point(6, 245)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(691, 97)
        Me.Panel2.TabIndex = 139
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
        Me.TxtCepEntrega.Location = New System.Drawing.Point(603, 69)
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
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label44.Location = New System.Drawing.Point(600, 50)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(35, 16)
        Me.Label44.TabIndex = 80
        Me.Label44.Text = "CEP"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.Location = New System.Drawing.Point(203, 51)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(26, 16)
        Me.Label45.TabIndex = 79
        Me.Label45.Text = "UF"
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
        Me.CmbCidadeEntrega.Size = New System.Drawing.Size(338, 24)
        Me.CmbCidadeEntrega.TabIndex = 6
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.Location = New System.Drawing.Point(256, 51)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(52, 16)
        Me.Label46.TabIndex = 78
        Me.Label46.Text = "Cidade"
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
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.Location = New System.Drawing.Point(3, 51)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(44, 16)
        Me.Label47.TabIndex = 73
        Me.Label47.Text = "Bairro"
        '
        'TxtComplementoEntrega
        '
        Me.TxtComplementoEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplementoEntrega.Location = New System.Drawing.Point(479, 24)
        Me.TxtComplementoEntrega.MaxLength = 200
        Me.TxtComplementoEntrega.Name = "TxtComplementoEntrega"
        Me.TxtComplementoEntrega.Size = New System.Drawing.Size(202, 24)
        Me.TxtComplementoEntrega.TabIndex = 3
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(476, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(92, 16)
        Me.Label48.TabIndex = 71
        Me.Label48.Text = "Complemento"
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
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label49.Location = New System.Drawing.Point(410, 5)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(56, 16)
        Me.Label49.TabIndex = 69
        Me.Label49.Text = "Número"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label50.Location = New System.Drawing.Point(3, 5)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(174, 16)
        Me.Label50.TabIndex = 68
        Me.Label50.Text = "Endereço Correspondência"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(417, 346)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(148, 16)
        Me.Label43.TabIndex = 133
        Me.Label43.Text = "Escritório Responsável"
        '
        'CmbCodigo_Escritorio
        '
        Me.CmbCodigo_Escritorio.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Escritorio.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Escritorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Escritorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Escritorio.FormattingEnabled = True
        Me.CmbCodigo_Escritorio.Location = New System.Drawing.Point(419, 365)
        Me.CmbCodigo_Escritorio.Name = "CmbCodigo_Escritorio"
        Me.CmbCodigo_Escritorio.Size = New System.Drawing.Size(280, 24)
        Me.CmbCodigo_Escritorio.TabIndex = 142
        '
        'TxtAtividade_Principal
        '
        Me.TxtAtividade_Principal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAtividade_Principal.Location = New System.Drawing.Point(6, 22)
        Me.TxtAtividade_Principal.MaxLength = 225
        Me.TxtAtividade_Principal.Name = "TxtAtividade_Principal"
        Me.TxtAtividade_Principal.Size = New System.Drawing.Size(503, 24)
        Me.TxtAtividade_Principal.TabIndex = 125
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(3, 3)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(134, 16)
        Me.Label37.TabIndex = 124
        Me.Label37.Text = "Atividades Principais"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.DataGridView1)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.TxtCpfCnpjItem)
        Me.TabPage3.Controls.Add(Me.Label32)
        Me.TabPage3.Controls.Add(Me.TxtRazaoItem)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(711, 512)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Itens ISS"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(6, 221)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(698, 285)
        Me.DataGridView1.TabIndex = 146
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label62)
        Me.GroupBox1.Controls.Add(Me.Label61)
        Me.GroupBox1.Controls.Add(Me.CmbAtividades)
        Me.GroupBox1.Controls.Add(Me.TxtAtividades)
        Me.GroupBox1.Controls.Add(Me.btExcluirItem)
        Me.GroupBox1.Controls.Add(Me.btIncluirItem)
        Me.GroupBox1.Controls.Add(Me.CmbDescricaoItem)
        Me.GroupBox1.Controls.Add(Me.TxtItem)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(698, 151)
        Me.GroupBox1.TabIndex = 145
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Itens ISS"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(4, 65)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(93, 16)
        Me.Label62.TabIndex = 142
        Me.Label62.Text = "Item Municipal"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(3, 17)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(45, 16)
        Me.Label61.TabIndex = 141
        Me.Label61.Text = "Grupo"
        '
        'CmbAtividades
        '
        Me.CmbAtividades.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbAtividades.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbAtividades.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAtividades.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbAtividades.FormattingEnabled = True
        Me.CmbAtividades.Location = New System.Drawing.Point(107, 36)
        Me.CmbAtividades.Name = "CmbAtividades"
        Me.CmbAtividades.Size = New System.Drawing.Size(585, 24)
        Me.CmbAtividades.TabIndex = 9
        '
        'TxtAtividades
        '
        Me.TxtAtividades.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAtividades.Location = New System.Drawing.Point(6, 36)
        Me.TxtAtividades.MaxLength = 10
        Me.TxtAtividades.Name = "TxtAtividades"
        Me.TxtAtividades.Size = New System.Drawing.Size(96, 24)
        Me.TxtAtividades.TabIndex = 8
        '
        'btExcluirItem
        '
        Me.btExcluirItem.Image = My.Resources.Resources.cancelar
        Me.btExcluirItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btExcluirItem.Location = New System.Drawing.Point(350, 115)
        Me.btExcluirItem.Name = "btExcluirItem"
        Me.btExcluirItem.Size = New System.Drawing.Size(93, 28)
        Me.btExcluirItem.TabIndex = 7
        Me.btExcluirItem.Text = "Excluir"
        Me.btExcluirItem.UseVisualStyleBackColor = True
        '
        'btIncluirItem
        '
        Me.btIncluirItem.Image = My.Resources.Resources.incluir_off4
        Me.btIncluirItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btIncluirItem.Location = New System.Drawing.Point(251, 115)
        Me.btIncluirItem.Name = "btIncluirItem"
        Me.btIncluirItem.Size = New System.Drawing.Size(93, 28)
        Me.btIncluirItem.TabIndex = 6
        Me.btIncluirItem.Text = "Incluir"
        Me.btIncluirItem.UseVisualStyleBackColor = True
        '
        'CmbDescricaoItem
        '
        Me.CmbDescricaoItem.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbDescricaoItem.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbDescricaoItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDescricaoItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDescricaoItem.FormattingEnabled = True
        Me.CmbDescricaoItem.Location = New System.Drawing.Point(107, 84)
        Me.CmbDescricaoItem.Name = "CmbDescricaoItem"
        Me.CmbDescricaoItem.Size = New System.Drawing.Size(585, 24)
        Me.CmbDescricaoItem.TabIndex = 5
        '
        'TxtItem
        '
        Me.TxtItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtItem.Location = New System.Drawing.Point(6, 84)
        Me.TxtItem.MaxLength = 10
        Me.TxtItem.Name = "TxtItem"
        Me.TxtItem.Size = New System.Drawing.Size(96, 24)
        Me.TxtItem.TabIndex = 4
        '
        'TxtCpfCnpjItem
        '
        Me.TxtCpfCnpjItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtCpfCnpjItem.Enabled = False
        Me.TxtCpfCnpjItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCpfCnpjItem.Location = New System.Drawing.Point(6, 28)
        Me.TxtCpfCnpjItem.MaxLength = 14
        Me.TxtCpfCnpjItem.Name = "TxtCpfCnpjItem"
        Me.TxtCpfCnpjItem.Size = New System.Drawing.Size(150, 24)
        Me.TxtCpfCnpjItem.TabIndex = 143
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(3, 9)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(73, 16)
        Me.Label32.TabIndex = 144
        Me.Label32.Text = "CPF/CNPJ"
        '
        'TxtRazaoItem
        '
        Me.TxtRazaoItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtRazaoItem.Enabled = False
        Me.TxtRazaoItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRazaoItem.Location = New System.Drawing.Point(162, 28)
        Me.TxtRazaoItem.MaxLength = 200
        Me.TxtRazaoItem.Name = "TxtRazaoItem"
        Me.TxtRazaoItem.Size = New System.Drawing.Size(543, 24)
        Me.TxtRazaoItem.TabIndex = 139
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(159, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 16)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "Razão Social"
        '
        'FrmCadastro_Fiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(736, 571)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmCadastro_Fiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fiscal - Cadastro Fiscal"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.GridItensCalc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.GridCNAE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
