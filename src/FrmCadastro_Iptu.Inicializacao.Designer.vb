Partial Class FrmCadastro_Iptu
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCadastro_Iptu))
        Me.ToolBotoes = New System.Windows.Forms.ToolStrip()
        Me.BtNovo = New System.Windows.Forms.ToolStripButton()
        Me.BtAlterar = New System.Windows.Forms.ToolStripButton()
        Me.BtSalvar = New System.Windows.Forms.ToolStripButton()
        Me.BtExcluir = New System.Windows.Forms.ToolStripButton()
        Me.BtCancela = New System.Windows.Forms.ToolStripButton()
        Me.BtUltimo = New System.Windows.Forms.ToolStripButton()
        Me.BtProximo = New System.Windows.Forms.ToolStripButton()
        Me.BtAnterior = New System.Windows.Forms.ToolStripButton()
        Me.BtPrimeiro = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btDuplicar = New System.Windows.Forms.ToolStripButton()
        Me.btObservacoes = New System.Windows.Forms.ToolStripButton()
        Me.btFichaCadastro = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.importaPDF = New System.Windows.Forms.ToolStripButton()
        Me.btHistoricoContribuinte = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.CmbBice = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.CmbClassiImovel = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtCib = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.ChInativo = New System.Windows.Forms.CheckBox()
        Me.TxtCodigoCompromissario = New System.Windows.Forms.TextBox()
        Me.BtAdcContribuinte = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtconsulta = New System.Windows.Forms.TextBox()
        Me.GrBoxCalculo = New System.Windows.Forms.GroupBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.CmbCodigo_EstadoConservacao = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.CmbCodigo_TipodeConstrucao = New System.Windows.Forms.ComboBox()
        Me.TxtFrente = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TxtPedologia = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.TxtTopografia = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.TxtTestada_Taxa = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TxtTestada_Imovel = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TxtEdificacao_Unidade = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TxtEdificacao = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TxtFracao_Terreno = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TxtTerreno = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Isencao = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtDesconto_Tsu = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtDesconto_Iptu = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtDesconto_ValorVenal = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TxtTel_Contato = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btConsLogr = New System.Windows.Forms.Button()
        Me.CmbLado = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.CmbFace = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.CmbSecao = New System.Windows.Forms.ComboBox()
        Me.TxtLote_Escritura = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtLote_Inscricao = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtQuadra = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtLoteamento = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbCodigo_Setor = New System.Windows.Forms.ComboBox()
        Me.TxtComplemento = New System.Windows.Forms.TextBox()
        Me.TxtCod_Logradouro = New System.Windows.Forms.TextBox()
        Me.TxtCep = New System.Windows.Forms.MaskedTextBox()
        Me.CmbUf = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.CmbCidade = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TxtBairro = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtNumero = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.CmbLogradouro = New System.Windows.Forms.ComboBox()
        Me.TxtData_Construcao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtRegistro_Cartorio = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbCodigo_TipoImovel = New System.Windows.Forms.ComboBox()
        Me.TxtCompromissario = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtUnidade = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtInscricao = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.TxtPontos = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.DtGridSubPontos = New System.Windows.Forms.DataGridView()
        Me.Check = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Peso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ponto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Codigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.ListaPontos = New System.Windows.Forms.ListBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.GridVinculo = New System.Windows.Forms.DataGridView()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.endereco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TxtEndImob = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.TxtNomeImob = New System.Windows.Forms.TextBox()
        Me.TxtContriImob = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TxtCadastroImobiliario = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtSocio = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.CmbSocio = New System.Windows.Forms.ComboBox()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nome = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TxtExercicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtVlrVenalTerritorial = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.TxtVlrVenalPredial = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.TxtVenalTotal = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtValorReferência = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.CmbDestinacaoImovel = New System.Windows.Forms.ComboBox()
        Me.ToolBotoes.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.GrBoxCalculo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.DtGridSubPontos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridVinculo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.ToolStripSeparator1, Me.BtPesquisar, Me.btDuplicar, Me.btObservacoes, Me.btFichaCadastro, Me.ToolStripSeparator2, Me.importaPDF, Me.btHistoricoContribuinte})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(832, 25)
        Me.ToolBotoes.TabIndex = 22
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
        Me.BtPrimeiro.ToolTipText = "Ir para o Primeiro"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btDuplicar
        '
        Me.btDuplicar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btDuplicar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btDuplicar.Image = CType(resources.GetObject("btDuplicar.Image"), System.Drawing.Image)
        Me.btDuplicar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btDuplicar.Name = "btDuplicar"
        Me.btDuplicar.Size = New System.Drawing.Size(23, 22)
        Me.btDuplicar.Text = "ToolStripButton1"
        Me.btDuplicar.ToolTipText = "Duplicar Cadastro"
        '
        'btObservacoes
        '
        Me.btObservacoes.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btObservacoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btObservacoes.Image = CType(resources.GetObject("btObservacoes.Image"), System.Drawing.Image)
        Me.btObservacoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btObservacoes.Name = "btObservacoes"
        Me.btObservacoes.Size = New System.Drawing.Size(23, 22)
        Me.btObservacoes.Text = "ToolStripButton1"
        Me.btObservacoes.ToolTipText = "Observações Adicionais"
        '
        'btFichaCadastro
        '
        Me.btFichaCadastro.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btFichaCadastro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btFichaCadastro.Image = My.Resources.Resources.ico_imprimir3
        Me.btFichaCadastro.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btFichaCadastro.Name = "btFichaCadastro"
        Me.btFichaCadastro.Size = New System.Drawing.Size(23, 22)
        Me.btFichaCadastro.Text = "ToolStripButton1"
        Me.btFichaCadastro.ToolTipText = "Impressão Ficha Cadastral"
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
        'btHistoricoContribuinte
        '
        Me.btHistoricoContribuinte.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btHistoricoContribuinte.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btHistoricoContribuinte.Image = My.Resources.Resources.user_group_128
        Me.btHistoricoContribuinte.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btHistoricoContribuinte.Name = "btHistoricoContribuinte"
        Me.btHistoricoContribuinte.Size = New System.Drawing.Size(23, 22)
        Me.btHistoricoContribuinte.Text = "Histórico Contribuinte(s)"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 52)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(829, 554)
        Me.TabControl1.TabIndex = 23
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Frame)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(821, 528)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Tela 1"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.Label64)
        Me.Frame.Controls.Add(Me.CmbDestinacaoImovel)
        Me.Frame.Controls.Add(Me.CmbBice)
        Me.Frame.Controls.Add(Me.Label63)
        Me.Frame.Controls.Add(Me.CmbClassiImovel)
        Me.Frame.Controls.Add(Me.Label19)
        Me.Frame.Controls.Add(Me.TxtCib)
        Me.Frame.Controls.Add(Me.Label62)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.Label52)
        Me.Frame.Controls.Add(Me.ChInativo)
        Me.Frame.Controls.Add(Me.TxtCodigoCompromissario)
        Me.Frame.Controls.Add(Me.BtAdcContribuinte)
        Me.Frame.Controls.Add(Me.Button4)
        Me.Frame.Controls.Add(Me.txtconsulta)
        Me.Frame.Controls.Add(Me.GrBoxCalculo)
        Me.Frame.Controls.Add(Me.Label22)
        Me.Frame.Controls.Add(Me.Label38)
        Me.Frame.Controls.Add(Me.CmbCodigo_Isencao)
        Me.Frame.Controls.Add(Me.Label20)
        Me.Frame.Controls.Add(Me.TxtDesconto_Tsu)
        Me.Frame.Controls.Add(Me.Label21)
        Me.Frame.Controls.Add(Me.TxtDesconto_Iptu)
        Me.Frame.Controls.Add(Me.Label18)
        Me.Frame.Controls.Add(Me.Label17)
        Me.Frame.Controls.Add(Me.TxtDesconto_ValorVenal)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.Panel2)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtData_Construcao)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.TxtRegistro_Cartorio)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.CmbCodigo_TipoImovel)
        Me.Frame.Controls.Add(Me.TxtCompromissario)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.Label9)
        Me.Frame.Controls.Add(Me.TxtUnidade)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtInscricao)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label2)
        Me.Frame.Location = New System.Drawing.Point(2, 6)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(814, 519)
        Me.Frame.TabIndex = 0
        '
        'CmbBice
        '
        Me.CmbBice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBice.Enabled = False
        Me.CmbBice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbBice.FormattingEnabled = True
        Me.CmbBice.Items.AddRange(New Object() {"", "01 - Usinas nucleares, hidrelétricas e termoelétricas", "02 - Parques eólicos e plantas solares", "03 - Plataformas, sondas de prospecção e plantas de refino de petróleo e gás", "04 - Portos, eclusas, aeroportos, terminais rodoviários, ferroviários e hidroviários", "05 - Aquedutos, gasodutos e minerodutos", "06 - Aquíferos e jazidas minerais", "07 - Rodovias, estradas, vias vicinais, túneis, pontes e viadutos", "08 - Praças e logradouros", "09 - Museus, prédios e monumentos históricos e sítios arqueológicos", "10 - Terras indígenas e terras devolutas", "11 - Lagos, lagoas, rios, quedas d´água, reservatórios de barragens, açudes, cursos d’água navegáveis, mananciais e espelho d’água", "12 - Parques, florestas, áreas ambientais e unidades de conservação"})
        Me.CmbBice.Location = New System.Drawing.Point(536, 21)
        Me.CmbBice.Name = "CmbBice"
        Me.CmbBice.Size = New System.Drawing.Size(235, 24)
        Me.CmbBice.TabIndex = 5
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(533, 3)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(38, 16)
        Me.Label63.TabIndex = 195
        Me.Label63.Text = "BICE"
        '
        'CmbClassiImovel
        '
        Me.CmbClassiImovel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbClassiImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbClassiImovel.FormattingEnabled = True
        Me.CmbClassiImovel.Items.AddRange(New Object() {"territorial", "predial", "outro"})
        Me.CmbClassiImovel.Location = New System.Drawing.Point(412, 21)
        Me.CmbClassiImovel.Name = "CmbClassiImovel"
        Me.CmbClassiImovel.Size = New System.Drawing.Size(116, 24)
        Me.CmbClassiImovel.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(409, 2)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 16)
        Me.Label19.TabIndex = 193
        Me.Label19.Text = "Classif. Tipo Imóvel"
        '
        'TxtCib
        '
        Me.TxtCib.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtCib.Enabled = False
        Me.TxtCib.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCib.Location = New System.Drawing.Point(323, 21)
        Me.TxtCib.MaxLength = 50
        Me.TxtCib.Name = "TxtCib"
        Me.TxtCib.Size = New System.Drawing.Size(80, 24)
        Me.TxtCib.TabIndex = 190
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(320, 2)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(32, 16)
        Me.Label62.TabIndex = 191
        Me.Label62.Text = "CIB"
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(407, 111)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 12
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Red
        Me.Label52.Location = New System.Drawing.Point(767, 2)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(47, 16)
        Me.Label52.TabIndex = 180
        Me.Label52.Text = "Inativo"
        '
        'ChInativo
        '
        Me.ChInativo.AutoSize = True
        Me.ChInativo.Location = New System.Drawing.Point(784, 26)
        Me.ChInativo.Name = "ChInativo"
        Me.ChInativo.Size = New System.Drawing.Size(15, 14)
        Me.ChInativo.TabIndex = 179
        Me.ChInativo.UseVisualStyleBackColor = True
        '
        'TxtCodigoCompromissario
        '
        Me.TxtCodigoCompromissario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodigoCompromissario.Location = New System.Drawing.Point(463, 112)
        Me.TxtCodigoCompromissario.MaxLength = 10
        Me.TxtCodigoCompromissario.Name = "TxtCodigoCompromissario"
        Me.TxtCodigoCompromissario.Size = New System.Drawing.Size(65, 24)
        Me.TxtCodigoCompromissario.TabIndex = 14
        '
        'BtAdcContribuinte
        '
        Me.BtAdcContribuinte.Image = My.Resources.Resources.incluir_off
        Me.BtAdcContribuinte.Location = New System.Drawing.Point(82, 111)
        Me.BtAdcContribuinte.Name = "BtAdcContribuinte"
        Me.BtAdcContribuinte.Size = New System.Drawing.Size(24, 25)
        Me.BtAdcContribuinte.TabIndex = 178
        Me.BtAdcContribuinte.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.direita
        Me.Button4.Location = New System.Drawing.Point(435, 111)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 25)
        Me.Button4.TabIndex = 13
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtconsulta
        '
        Me.txtconsulta.Location = New System.Drawing.Point(761, 23)
        Me.txtconsulta.Name = "txtconsulta"
        Me.txtconsulta.Size = New System.Drawing.Size(10, 20)
        Me.txtconsulta.TabIndex = 1
        Me.txtconsulta.Visible = False
        '
        'GrBoxCalculo
        '
        Me.GrBoxCalculo.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GrBoxCalculo.Controls.Add(Me.Label48)
        Me.GrBoxCalculo.Controls.Add(Me.CmbCodigo_EstadoConservacao)
        Me.GrBoxCalculo.Controls.Add(Me.Label47)
        Me.GrBoxCalculo.Controls.Add(Me.CmbCodigo_TipodeConstrucao)
        Me.GrBoxCalculo.Controls.Add(Me.TxtFrente)
        Me.GrBoxCalculo.Controls.Add(Me.Label46)
        Me.GrBoxCalculo.Controls.Add(Me.TxtPedologia)
        Me.GrBoxCalculo.Controls.Add(Me.Label44)
        Me.GrBoxCalculo.Controls.Add(Me.TxtTopografia)
        Me.GrBoxCalculo.Controls.Add(Me.Label45)
        Me.GrBoxCalculo.Controls.Add(Me.TxtTestada_Taxa)
        Me.GrBoxCalculo.Controls.Add(Me.Label43)
        Me.GrBoxCalculo.Controls.Add(Me.TxtTestada_Imovel)
        Me.GrBoxCalculo.Controls.Add(Me.Label42)
        Me.GrBoxCalculo.Controls.Add(Me.TxtEdificacao_Unidade)
        Me.GrBoxCalculo.Controls.Add(Me.Label41)
        Me.GrBoxCalculo.Controls.Add(Me.TxtEdificacao)
        Me.GrBoxCalculo.Controls.Add(Me.Label40)
        Me.GrBoxCalculo.Controls.Add(Me.TxtFracao_Terreno)
        Me.GrBoxCalculo.Controls.Add(Me.Label39)
        Me.GrBoxCalculo.Controls.Add(Me.TxtTerreno)
        Me.GrBoxCalculo.Controls.Add(Me.Label37)
        Me.GrBoxCalculo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GrBoxCalculo.Location = New System.Drawing.Point(1, 418)
        Me.GrBoxCalculo.Name = "GrBoxCalculo"
        Me.GrBoxCalculo.Size = New System.Drawing.Size(807, 99)
        Me.GrBoxCalculo.TabIndex = 28
        Me.GrBoxCalculo.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(333, 76)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(89, 16)
        Me.Label48.TabIndex = 179
        Me.Label48.Text = "Conservação"
        '
        'CmbCodigo_EstadoConservacao
        '
        Me.CmbCodigo_EstadoConservacao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_EstadoConservacao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_EstadoConservacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_EstadoConservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_EstadoConservacao.FormattingEnabled = True
        Me.CmbCodigo_EstadoConservacao.Location = New System.Drawing.Point(423, 72)
        Me.CmbCodigo_EstadoConservacao.Name = "CmbCodigo_EstadoConservacao"
        Me.CmbCodigo_EstadoConservacao.Size = New System.Drawing.Size(179, 24)
        Me.CmbCodigo_EstadoConservacao.TabIndex = 11
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(2, 76)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(107, 16)
        Me.Label47.TabIndex = 177
        Me.Label47.Text = "Tipo Construção"
        '
        'CmbCodigo_TipodeConstrucao
        '
        Me.CmbCodigo_TipodeConstrucao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_TipodeConstrucao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_TipodeConstrucao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_TipodeConstrucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_TipodeConstrucao.FormattingEnabled = True
        Me.CmbCodigo_TipodeConstrucao.Location = New System.Drawing.Point(111, 72)
        Me.CmbCodigo_TipodeConstrucao.Name = "CmbCodigo_TipodeConstrucao"
        Me.CmbCodigo_TipodeConstrucao.Size = New System.Drawing.Size(212, 24)
        Me.CmbCodigo_TipodeConstrucao.TabIndex = 10
        '
        'TxtFrente
        '
        Me.TxtFrente.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFrente.Location = New System.Drawing.Point(717, 73)
        Me.TxtFrente.MaxLength = 15
        Me.TxtFrente.Name = "TxtFrente"
        Me.TxtFrente.Size = New System.Drawing.Size(86, 22)
        Me.TxtFrente.TabIndex = 9
        Me.TxtFrente.Text = "0,00"
        Me.TxtFrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(636, 75)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(60, 16)
        Me.Label46.TabIndex = 175
        Me.Label46.Text = "Profund.:"
        '
        'TxtPedologia
        '
        Me.TxtPedologia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPedologia.Location = New System.Drawing.Point(717, 44)
        Me.TxtPedologia.MaxLength = 15
        Me.TxtPedologia.Name = "TxtPedologia"
        Me.TxtPedologia.Size = New System.Drawing.Size(86, 22)
        Me.TxtPedologia.TabIndex = 8
        Me.TxtPedologia.Text = "0,00"
        Me.TxtPedologia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(636, 46)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(85, 16)
        Me.Label44.TabIndex = 173
        Me.Label44.Text = "Pedo.\L.Esq."
        '
        'TxtTopografia
        '
        Me.TxtTopografia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTopografia.Location = New System.Drawing.Point(717, 16)
        Me.TxtTopografia.MaxLength = 15
        Me.TxtTopografia.Name = "TxtTopografia"
        Me.TxtTopografia.Size = New System.Drawing.Size(86, 22)
        Me.TxtTopografia.TabIndex = 7
        Me.TxtTopografia.Text = "0,00"
        Me.TxtTopografia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(635, 18)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(86, 16)
        Me.Label45.TabIndex = 171
        Me.Label45.Text = "Topog.\L.Dir."
        '
        'TxtTestada_Taxa
        '
        Me.TxtTestada_Taxa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTestada_Taxa.Location = New System.Drawing.Point(516, 44)
        Me.TxtTestada_Taxa.MaxLength = 15
        Me.TxtTestada_Taxa.Name = "TxtTestada_Taxa"
        Me.TxtTestada_Taxa.Size = New System.Drawing.Size(86, 22)
        Me.TxtTestada_Taxa.TabIndex = 6
        Me.TxtTestada_Taxa.Text = "0,00"
        Me.TxtTestada_Taxa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(409, 46)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(96, 16)
        Me.Label43.TabIndex = 169
        Me.Label43.Text = "Testada Taxa:"
        '
        'TxtTestada_Imovel
        '
        Me.TxtTestada_Imovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTestada_Imovel.Location = New System.Drawing.Point(516, 16)
        Me.TxtTestada_Imovel.MaxLength = 15
        Me.TxtTestada_Imovel.Name = "TxtTestada_Imovel"
        Me.TxtTestada_Imovel.Size = New System.Drawing.Size(86, 22)
        Me.TxtTestada_Imovel.TabIndex = 5
        Me.TxtTestada_Imovel.Text = "0,00"
        Me.TxtTestada_Imovel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(408, 18)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(105, 16)
        Me.Label42.TabIndex = 167
        Me.Label42.Text = "Testada Imóvel:"
        '
        'TxtEdificacao_Unidade
        '
        Me.TxtEdificacao_Unidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEdificacao_Unidade.Location = New System.Drawing.Point(269, 44)
        Me.TxtEdificacao_Unidade.MaxLength = 15
        Me.TxtEdificacao_Unidade.Name = "TxtEdificacao_Unidade"
        Me.TxtEdificacao_Unidade.Size = New System.Drawing.Size(86, 22)
        Me.TxtEdificacao_Unidade.TabIndex = 4
        Me.TxtEdificacao_Unidade.Text = "0,00"
        Me.TxtEdificacao_Unidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(193, 46)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(63, 16)
        Me.Label41.TabIndex = 165
        Me.Label41.Text = "Unidade:"
        '
        'TxtEdificacao
        '
        Me.TxtEdificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEdificacao.Location = New System.Drawing.Point(269, 16)
        Me.TxtEdificacao.MaxLength = 15
        Me.TxtEdificacao.Name = "TxtEdificacao"
        Me.TxtEdificacao.Size = New System.Drawing.Size(86, 22)
        Me.TxtEdificacao.TabIndex = 3
        Me.TxtEdificacao.Text = "0,00"
        Me.TxtEdificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(193, 18)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(75, 16)
        Me.Label40.TabIndex = 163
        Me.Label40.Text = "Edificação:"
        '
        'TxtFracao_Terreno
        '
        Me.TxtFracao_Terreno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtFracao_Terreno.Location = New System.Drawing.Point(63, 42)
        Me.TxtFracao_Terreno.MaxLength = 15
        Me.TxtFracao_Terreno.Name = "TxtFracao_Terreno"
        Me.TxtFracao_Terreno.Size = New System.Drawing.Size(86, 22)
        Me.TxtFracao_Terreno.TabIndex = 2
        Me.TxtFracao_Terreno.Text = "0,00"
        Me.TxtFracao_Terreno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(2, 44)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(54, 16)
        Me.Label39.TabIndex = 161
        Me.Label39.Text = "Fração:"
        '
        'TxtTerreno
        '
        Me.TxtTerreno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTerreno.Location = New System.Drawing.Point(63, 14)
        Me.TxtTerreno.MaxLength = 15
        Me.TxtTerreno.Name = "TxtTerreno"
        Me.TxtTerreno.Size = New System.Drawing.Size(86, 22)
        Me.TxtTerreno.TabIndex = 1
        Me.TxtTerreno.Text = "0,00"
        Me.TxtTerreno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(1, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(59, 16)
        Me.Label37.TabIndex = 159
        Me.Label37.Text = "Terreno:"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(332, 397)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(20, 16)
        Me.Label22.TabIndex = 177
        Me.Label22.Text = "%"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Red
        Me.Label38.Location = New System.Drawing.Point(509, 397)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(56, 16)
        Me.Label38.TabIndex = 176
        Me.Label38.Text = "Isenção"
        '
        'CmbCodigo_Isencao
        '
        Me.CmbCodigo_Isencao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Isencao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Isencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Isencao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Isencao.FormattingEnabled = True
        Me.CmbCodigo_Isencao.Location = New System.Drawing.Point(565, 393)
        Me.CmbCodigo_Isencao.Name = "CmbCodigo_Isencao"
        Me.CmbCodigo_Isencao.Size = New System.Drawing.Size(244, 24)
        Me.CmbCodigo_Isencao.TabIndex = 27
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(482, 397)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(20, 16)
        Me.Label20.TabIndex = 158
        Me.Label20.Text = "%"
        '
        'TxtDesconto_Tsu
        '
        Me.TxtDesconto_Tsu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDesconto_Tsu.Location = New System.Drawing.Point(432, 394)
        Me.TxtDesconto_Tsu.MaxLength = 15
        Me.TxtDesconto_Tsu.Name = "TxtDesconto_Tsu"
        Me.TxtDesconto_Tsu.Size = New System.Drawing.Size(48, 22)
        Me.TxtDesconto_Tsu.TabIndex = 26
        Me.TxtDesconto_Tsu.Text = "0,00"
        Me.TxtDesconto_Tsu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(355, 397)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 16)
        Me.Label21.TabIndex = 157
        Me.Label21.Text = "Desc. TSU:"
        '
        'TxtDesconto_Iptu
        '
        Me.TxtDesconto_Iptu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDesconto_Iptu.Location = New System.Drawing.Point(282, 394)
        Me.TxtDesconto_Iptu.MaxLength = 15
        Me.TxtDesconto_Iptu.Name = "TxtDesconto_Iptu"
        Me.TxtDesconto_Iptu.Size = New System.Drawing.Size(48, 22)
        Me.TxtDesconto_Iptu.TabIndex = 25
        Me.TxtDesconto_Iptu.Text = "0,00"
        Me.TxtDesconto_Iptu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(202, 397)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 16)
        Me.Label18.TabIndex = 154
        Me.Label18.Text = "Desc. IPTU:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(172, 397)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(20, 16)
        Me.Label17.TabIndex = 152
        Me.Label17.Text = "%"
        '
        'TxtDesconto_ValorVenal
        '
        Me.TxtDesconto_ValorVenal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDesconto_ValorVenal.Location = New System.Drawing.Point(123, 394)
        Me.TxtDesconto_ValorVenal.MaxLength = 15
        Me.TxtDesconto_ValorVenal.Name = "TxtDesconto_ValorVenal"
        Me.TxtDesconto_ValorVenal.Size = New System.Drawing.Size(48, 22)
        Me.TxtDesconto_ValorVenal.TabIndex = 24
        Me.TxtDesconto_ValorVenal.Text = "0,00"
        Me.TxtDesconto_ValorVenal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(4, 397)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(119, 16)
        Me.Label16.TabIndex = 151
        Me.Label16.Text = "Desc. Valor Venal:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.Panel2.Controls.Add(Me.TxtTel_Contato)
        Me.Panel2.Controls.Add(Me.Label13)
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
        Me.Panel2.Location = New System.Drawing.Point(2, 293)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(806, 97)
        Me.Panel2.TabIndex = 17
        '
        'TxtTel_Contato
        '
        Me.TxtTel_Contato.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtTel_Contato.Location = New System.Drawing.Point(687, 24)
        Me.TxtTel_Contato.MaxLength = 14
        Me.TxtTel_Contato.Name = "TxtTel_Contato"
        Me.TxtTel_Contato.Size = New System.Drawing.Size(108, 24)
        Me.TxtTel_Contato.TabIndex = 4
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(689, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(111, 16)
        Me.Label13.TabIndex = 166
        Me.Label13.Text = "Telefone Contato"
        '
        'TxtEndereco_Entrega
        '
        Me.TxtEndereco_Entrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndereco_Entrega.Location = New System.Drawing.Point(5, 24)
        Me.TxtEndereco_Entrega.MaxLength = 150
        Me.TxtEndereco_Entrega.Name = "TxtEndereco_Entrega"
        Me.TxtEndereco_Entrega.Size = New System.Drawing.Size(347, 24)
        Me.TxtEndereco_Entrega.TabIndex = 1
        '
        'TxtCepEntrega
        '
        Me.TxtCepEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCepEntrega.Location = New System.Drawing.Point(716, 70)
        Me.TxtCepEntrega.Mask = "00000-000"
        Me.TxtCepEntrega.Name = "TxtCepEntrega"
        Me.TxtCepEntrega.Size = New System.Drawing.Size(78, 24)
        Me.TxtCepEntrega.TabIndex = 8
        '
        'CmbUfEntrega
        '
        Me.CmbUfEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUfEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUfEntrega.FormattingEnabled = True
        Me.CmbUfEntrega.Location = New System.Drawing.Point(299, 70)
        Me.CmbUfEntrega.Name = "CmbUfEntrega"
        Me.CmbUfEntrega.Size = New System.Drawing.Size(46, 24)
        Me.CmbUfEntrega.TabIndex = 6
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label30.Location = New System.Drawing.Point(713, 51)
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
        Me.Label31.Location = New System.Drawing.Point(296, 51)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 16)
        Me.Label31.TabIndex = 79
        Me.Label31.Text = "UF"
        '
        'CmbCidadeEntrega
        '
        Me.CmbCidadeEntrega.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbCidadeEntrega.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCidadeEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidadeEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidadeEntrega.FormattingEnabled = True
        Me.CmbCidadeEntrega.Location = New System.Drawing.Point(352, 70)
        Me.CmbCidadeEntrega.Name = "CmbCidadeEntrega"
        Me.CmbCidadeEntrega.Size = New System.Drawing.Size(358, 24)
        Me.CmbCidadeEntrega.TabIndex = 7
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label32.Location = New System.Drawing.Point(349, 51)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(52, 16)
        Me.Label32.TabIndex = 78
        Me.Label32.Text = "Cidade"
        '
        'TxtBairroEntrega
        '
        Me.TxtBairroEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairroEntrega.Location = New System.Drawing.Point(6, 70)
        Me.TxtBairroEntrega.MaxLength = 150
        Me.TxtBairroEntrega.Name = "TxtBairroEntrega"
        Me.TxtBairroEntrega.Size = New System.Drawing.Size(287, 24)
        Me.TxtBairroEntrega.TabIndex = 5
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
        Me.TxtComplementoEntrega.Location = New System.Drawing.Point(424, 24)
        Me.TxtComplementoEntrega.MaxLength = 150
        Me.TxtComplementoEntrega.Name = "TxtComplementoEntrega"
        Me.TxtComplementoEntrega.Size = New System.Drawing.Size(254, 24)
        Me.TxtComplementoEntrega.TabIndex = 3
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label34.Location = New System.Drawing.Point(421, 5)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(92, 16)
        Me.Label34.TabIndex = 71
        Me.Label34.Text = "Complemento"
        '
        'TxtNumero_Entrega
        '
        Me.TxtNumero_Entrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero_Entrega.Location = New System.Drawing.Point(358, 24)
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
        Me.Label35.Location = New System.Drawing.Point(355, 5)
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
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.btConsLogr)
        Me.GroupBox1.Controls.Add(Me.CmbLado)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.Label66)
        Me.GroupBox1.Controls.Add(Me.CmbFace)
        Me.GroupBox1.Controls.Add(Me.Label65)
        Me.GroupBox1.Controls.Add(Me.CmbSecao)
        Me.GroupBox1.Controls.Add(Me.TxtLote_Escritura)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.TxtLote_Inscricao)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.TxtQuadra)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.TxtLoteamento)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.CmbCodigo_Setor)
        Me.GroupBox1.Controls.Add(Me.TxtComplemento)
        Me.GroupBox1.Controls.Add(Me.TxtCod_Logradouro)
        Me.GroupBox1.Controls.Add(Me.TxtCep)
        Me.GroupBox1.Controls.Add(Me.CmbUf)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.CmbCidade)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.TxtBairro)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.TxtNumero)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.CmbLogradouro)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(2, 138)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(806, 153)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'btConsLogr
        '
        Me.btConsLogr.Image = My.Resources.Resources.pesquisa
        Me.btConsLogr.Location = New System.Drawing.Point(331, 29)
        Me.btConsLogr.Name = "btConsLogr"
        Me.btConsLogr.Size = New System.Drawing.Size(25, 25)
        Me.btConsLogr.TabIndex = 191
        Me.btConsLogr.UseVisualStyleBackColor = True
        '
        'CmbLado
        '
        Me.CmbLado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLado.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLado.FormattingEnabled = True
        Me.CmbLado.Items.AddRange(New Object() {"", "ÍMPAR", "PAR"})
        Me.CmbLado.Location = New System.Drawing.Point(263, 120)
        Me.CmbLado.Name = "CmbLado"
        Me.CmbLado.Size = New System.Drawing.Size(82, 24)
        Me.CmbLado.TabIndex = 13
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(260, 101)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(39, 16)
        Me.Label51.TabIndex = 160
        Me.Label51.Text = "Lado"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(684, 10)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(39, 16)
        Me.Label66.TabIndex = 158
        Me.Label66.Text = "Face"
        '
        'CmbFace
        '
        Me.CmbFace.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbFace.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbFace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbFace.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbFace.FormattingEnabled = True
        Me.CmbFace.Location = New System.Drawing.Point(687, 29)
        Me.CmbFace.Name = "CmbFace"
        Me.CmbFace.Size = New System.Drawing.Size(115, 24)
        Me.CmbFace.TabIndex = 6
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(607, 10)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(48, 16)
        Me.Label65.TabIndex = 156
        Me.Label65.Text = "Seção"
        '
        'CmbSecao
        '
        Me.CmbSecao.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbSecao.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbSecao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbSecao.FormattingEnabled = True
        Me.CmbSecao.Location = New System.Drawing.Point(610, 29)
        Me.CmbSecao.Name = "CmbSecao"
        Me.CmbSecao.Size = New System.Drawing.Size(71, 24)
        Me.CmbSecao.TabIndex = 5
        '
        'TxtLote_Escritura
        '
        Me.TxtLote_Escritura.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLote_Escritura.Location = New System.Drawing.Point(171, 120)
        Me.TxtLote_Escritura.MaxLength = 10
        Me.TxtLote_Escritura.Name = "TxtLote_Escritura"
        Me.TxtLote_Escritura.Size = New System.Drawing.Size(81, 24)
        Me.TxtLote_Escritura.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(169, 100)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 16)
        Me.Label15.TabIndex = 154
        Me.Label15.Text = "Lote Escritura"
        '
        'TxtLote_Inscricao
        '
        Me.TxtLote_Inscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLote_Inscricao.Location = New System.Drawing.Point(70, 120)
        Me.TxtLote_Inscricao.MaxLength = 10
        Me.TxtLote_Inscricao.Name = "TxtLote_Inscricao"
        Me.TxtLote_Inscricao.Size = New System.Drawing.Size(89, 24)
        Me.TxtLote_Inscricao.TabIndex = 11
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(68, 100)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 16)
        Me.Label12.TabIndex = 150
        Me.Label12.Text = "Lote Inscrição"
        '
        'TxtQuadra
        '
        Me.TxtQuadra.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtQuadra.Location = New System.Drawing.Point(5, 120)
        Me.TxtQuadra.MaxLength = 10
        Me.TxtQuadra.Name = "TxtQuadra"
        Me.TxtQuadra.Size = New System.Drawing.Size(59, 24)
        Me.TxtQuadra.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 100)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 16)
        Me.Label11.TabIndex = 148
        Me.Label11.Text = "Quadra"
        '
        'TxtLoteamento
        '
        Me.TxtLoteamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLoteamento.Location = New System.Drawing.Point(529, 75)
        Me.TxtLoteamento.MaxLength = 150
        Me.TxtLoteamento.Name = "TxtLoteamento"
        Me.TxtLoteamento.Size = New System.Drawing.Size(270, 24)
        Me.TxtLoteamento.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(526, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(79, 16)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Loteamento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(417, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 16)
        Me.Label8.TabIndex = 144
        Me.Label8.Text = "Setor"
        '
        'CmbCodigo_Setor
        '
        Me.CmbCodigo_Setor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_Setor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_Setor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_Setor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_Setor.FormattingEnabled = True
        Me.CmbCodigo_Setor.Location = New System.Drawing.Point(420, 29)
        Me.CmbCodigo_Setor.Name = "CmbCodigo_Setor"
        Me.CmbCodigo_Setor.Size = New System.Drawing.Size(179, 24)
        Me.CmbCodigo_Setor.TabIndex = 4
        '
        'TxtComplemento
        '
        Me.TxtComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtComplemento.Location = New System.Drawing.Point(5, 75)
        Me.TxtComplemento.MaxLength = 150
        Me.TxtComplemento.Name = "TxtComplemento"
        Me.TxtComplemento.Size = New System.Drawing.Size(247, 24)
        Me.TxtComplemento.TabIndex = 7
        '
        'TxtCod_Logradouro
        '
        Me.TxtCod_Logradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCod_Logradouro.Location = New System.Drawing.Point(5, 30)
        Me.TxtCod_Logradouro.MaxLength = 10
        Me.TxtCod_Logradouro.Name = "TxtCod_Logradouro"
        Me.TxtCod_Logradouro.Size = New System.Drawing.Size(53, 24)
        Me.TxtCod_Logradouro.TabIndex = 1
        '
        'TxtCep
        '
        Me.TxtCep.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCep.Location = New System.Drawing.Point(721, 120)
        Me.TxtCep.Mask = "00000-000"
        Me.TxtCep.Name = "TxtCep"
        Me.TxtCep.Size = New System.Drawing.Size(78, 24)
        Me.TxtCep.TabIndex = 16
        '
        'CmbUf
        '
        Me.CmbUf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbUf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbUf.FormattingEnabled = True
        Me.CmbUf.Location = New System.Drawing.Point(356, 120)
        Me.CmbUf.Name = "CmbUf"
        Me.CmbUf.Size = New System.Drawing.Size(46, 24)
        Me.CmbUf.TabIndex = 14
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(718, 102)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(35, 16)
        Me.Label27.TabIndex = 80
        Me.Label27.Text = "CEP"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(353, 102)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 16)
        Me.Label28.TabIndex = 79
        Me.Label28.Text = "UF"
        '
        'CmbCidade
        '
        Me.CmbCidade.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.CmbCidade.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCidade.FormattingEnabled = True
        Me.CmbCidade.Location = New System.Drawing.Point(410, 120)
        Me.CmbCidade.Name = "CmbCidade"
        Me.CmbCidade.Size = New System.Drawing.Size(305, 24)
        Me.CmbCidade.TabIndex = 15
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(406, 102)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 16)
        Me.Label29.TabIndex = 78
        Me.Label29.Text = "Cidade"
        '
        'TxtBairro
        '
        Me.TxtBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtBairro.Location = New System.Drawing.Point(258, 75)
        Me.TxtBairro.MaxLength = 150
        Me.TxtBairro.Name = "TxtBairro"
        Me.TxtBairro.Size = New System.Drawing.Size(265, 24)
        Me.TxtBairro.TabIndex = 8
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(255, 57)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 16)
        Me.Label26.TabIndex = 77
        Me.Label26.Text = "Bairro"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(2, 55)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(92, 16)
        Me.Label25.TabIndex = 76
        Me.Label25.Text = "Complemento"
        '
        'TxtNumero
        '
        Me.TxtNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumero.Location = New System.Drawing.Point(358, 29)
        Me.TxtNumero.MaxLength = 10
        Me.TxtNumero.Name = "TxtNumero"
        Me.TxtNumero.Size = New System.Drawing.Size(56, 24)
        Me.TxtNumero.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(355, 11)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 16)
        Me.Label24.TabIndex = 75
        Me.Label24.Text = "Número"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(2, 11)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(143, 16)
        Me.Label23.TabIndex = 74
        Me.Label23.Text = "Localização do Imóvel"
        '
        'CmbLogradouro
        '
        Me.CmbLogradouro.DropDownHeight = 90
        Me.CmbLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbLogradouro.FormattingEnabled = True
        Me.CmbLogradouro.IntegralHeight = False
        Me.CmbLogradouro.Location = New System.Drawing.Point(60, 30)
        Me.CmbLogradouro.Name = "CmbLogradouro"
        Me.CmbLogradouro.Size = New System.Drawing.Size(271, 24)
        Me.CmbLogradouro.TabIndex = 2
        '
        'TxtData_Construcao
        '
        Me.TxtData_Construcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtData_Construcao.Location = New System.Drawing.Point(723, 67)
        Me.TxtData_Construcao.MaxLength = 10
        Me.TxtData_Construcao.Name = "TxtData_Construcao"
        Me.TxtData_Construcao.Size = New System.Drawing.Size(84, 24)
        Me.TxtData_Construcao.TabIndex = 9
        Me.TxtData_Construcao.Text = "99/99/9999"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(715, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 16)
        Me.Label7.TabIndex = 146
        Me.Label7.Text = "Dt. Construção"
        '
        'TxtRegistro_Cartorio
        '
        Me.TxtRegistro_Cartorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegistro_Cartorio.Location = New System.Drawing.Point(597, 67)
        Me.TxtRegistro_Cartorio.MaxLength = 50
        Me.TxtRegistro_Cartorio.Name = "TxtRegistro_Cartorio"
        Me.TxtRegistro_Cartorio.Size = New System.Drawing.Size(108, 24)
        Me.TxtRegistro_Cartorio.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(593, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 143
        Me.Label6.Text = "Matrícula Cartório"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(0, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(117, 16)
        Me.Label14.TabIndex = 142
        Me.Label14.Text = "Tipo Arquitetônico"
        '
        'CmbCodigo_TipoImovel
        '
        Me.CmbCodigo_TipoImovel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbCodigo_TipoImovel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbCodigo_TipoImovel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCodigo_TipoImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbCodigo_TipoImovel.FormattingEnabled = True
        Me.CmbCodigo_TipoImovel.Location = New System.Drawing.Point(5, 67)
        Me.CmbCodigo_TipoImovel.Name = "CmbCodigo_TipoImovel"
        Me.CmbCodigo_TipoImovel.Size = New System.Drawing.Size(249, 24)
        Me.CmbCodigo_TipoImovel.TabIndex = 6
        '
        'TxtCompromissario
        '
        Me.TxtCompromissario.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCompromissario.Location = New System.Drawing.Point(531, 112)
        Me.TxtCompromissario.MaxLength = 150
        Me.TxtCompromissario.Name = "TxtCompromissario"
        Me.TxtCompromissario.Size = New System.Drawing.Size(278, 24)
        Me.TxtCompromissario.TabIndex = 15
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(458, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 16)
        Me.Label5.TabIndex = 140
        Me.Label5.Text = "Compromissário"
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 100
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(112, 112)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(291, 24)
        Me.CmbContribuinte.TabIndex = 11
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(5, 112)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(75, 24)
        Me.TxtContribuinte.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(2, 94)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 16)
        Me.Label9.TabIndex = 137
        Me.Label9.Text = "Contribuinte"
        '
        'TxtUnidade
        '
        Me.TxtUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtUnidade.Location = New System.Drawing.Point(286, 21)
        Me.TxtUnidade.MaxLength = 10
        Me.TxtUnidade.Name = "TxtUnidade"
        Me.TxtUnidade.Size = New System.Drawing.Size(31, 24)
        Me.TxtUnidade.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(282, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Unid."
        '
        'TxtInscricao
        '
        Me.TxtInscricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtInscricao.Location = New System.Drawing.Point(145, 21)
        Me.TxtInscricao.MaxLength = 50
        Me.TxtInscricao.Name = "TxtInscricao"
        Me.TxtInscricao.Size = New System.Drawing.Size(135, 24)
        Me.TxtInscricao.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(142, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Inscrição"
        '
        'TxtCadastro
        '
        Me.TxtCadastro.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(5, 21)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(136, 24)
        Me.TxtCadastro.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Cadastro"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Frame1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(821, 513)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tela 2"
        '
        'Frame1
        '
        Me.Frame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame1.Controls.Add(Me.TxtPontos)
        Me.Frame1.Controls.Add(Me.Label56)
        Me.Frame1.Controls.Add(Me.Label49)
        Me.Frame1.Controls.Add(Me.DtGridSubPontos)
        Me.Frame1.Controls.Add(Me.Label50)
        Me.Frame1.Controls.Add(Me.ListaPontos)
        Me.Frame1.Location = New System.Drawing.Point(7, 5)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(752, 476)
        Me.Frame1.TabIndex = 0
        '
        'TxtPontos
        '
        Me.TxtPontos.Enabled = False
        Me.TxtPontos.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtPontos.Location = New System.Drawing.Point(577, 32)
        Me.TxtPontos.MaxLength = 50
        Me.TxtPontos.Name = "TxtPontos"
        Me.TxtPontos.Size = New System.Drawing.Size(131, 24)
        Me.TxtPontos.TabIndex = 14
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Black
        Me.Label56.Location = New System.Drawing.Point(573, 9)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(135, 20)
        Me.Label56.TabIndex = 13
        Me.Label56.Text = "Soma dos Pontos"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(271, 9)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(63, 20)
        Me.Label49.TabIndex = 12
        Me.Label49.Text = "Valores"
        '
        'DtGridSubPontos
        '
        Me.DtGridSubPontos.AllowUserToAddRows = False
        Me.DtGridSubPontos.AllowUserToDeleteRows = False
        Me.DtGridSubPontos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DtGridSubPontos.ColumnHeadersVisible = False
        Me.DtGridSubPontos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Check, Me.Peso, Me.Ponto, Me.Codigo, Me.Descricao})
        Me.DtGridSubPontos.Location = New System.Drawing.Point(275, 32)
        Me.DtGridSubPontos.MultiSelect = False
        Me.DtGridSubPontos.Name = "DtGridSubPontos"
        Me.DtGridSubPontos.RowHeadersVisible = False
        Me.DtGridSubPontos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DtGridSubPontos.Size = New System.Drawing.Size(266, 436)
        Me.DtGridSubPontos.TabIndex = 11
        '
        'Check
        '
        Me.Check.HeaderText = ""
        Me.Check.Name = "Check"
        Me.Check.Width = 25
        '
        'Peso
        '
        Me.Peso.HeaderText = "Peso"
        Me.Peso.Name = "Peso"
        Me.Peso.Width = 35
        '
        'Ponto
        '
        Me.Ponto.HeaderText = "Ponto"
        Me.Ponto.Name = "Ponto"
        Me.Ponto.Visible = False
        '
        'Codigo
        '
        Me.Codigo.HeaderText = "Código"
        Me.Codigo.Name = "Codigo"
        Me.Codigo.Visible = False
        Me.Codigo.Width = 5
        '
        'Descricao
        '
        Me.Descricao.HeaderText = "Descrição"
        Me.Descricao.Name = "Descricao"
        Me.Descricao.Width = 125
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(-1, 9)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(59, 20)
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "Pontos"
        '
        'ListaPontos
        '
        Me.ListaPontos.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListaPontos.ForeColor = System.Drawing.Color.Blue
        Me.ListaPontos.FormattingEnabled = True
        Me.ListaPontos.ItemHeight = 18
        Me.ListaPontos.Location = New System.Drawing.Point(3, 32)
        Me.ListaPontos.Name = "ListaPontos"
        Me.ListaPontos.Size = New System.Drawing.Size(266, 436)
        Me.ListaPontos.TabIndex = 1
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.Frame2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(821, 513)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Tela 3"
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.GroupBox2)
        Me.Frame2.Controls.Add(Me.GroupBox3)
        Me.Frame2.Location = New System.Drawing.Point(6, 6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(751, 469)
        Me.Frame2.TabIndex = 144
        Me.Frame2.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.GridVinculo)
        Me.GroupBox2.Controls.Add(Me.TxtEndImob)
        Me.GroupBox2.Controls.Add(Me.Label59)
        Me.GroupBox2.Controls.Add(Me.TxtNomeImob)
        Me.GroupBox2.Controls.Add(Me.TxtContriImob)
        Me.GroupBox2.Controls.Add(Me.Label60)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.TxtCadastroImobiliario)
        Me.GroupBox2.Controls.Add(Me.Label61)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(739, 204)
        Me.GroupBox2.TabIndex = 145
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Vinculo Cadastro Agua\Esgoto"
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.excluir
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(399, 78)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(118, 27)
        Me.Button1.TabIndex = 115
        Me.Button1.Text = "Excluir"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.incluir_off
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button5.Location = New System.Drawing.Point(252, 78)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(118, 27)
        Me.Button5.TabIndex = 114
        Me.Button5.Text = "Incluir"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'GridVinculo
        '
        Me.GridVinculo.AllowUserToAddRows = False
        Me.GridVinculo.AllowUserToDeleteRows = False
        Me.GridVinculo.AllowUserToResizeColumns = False
        Me.GridVinculo.AllowUserToResizeRows = False
        Me.GridVinculo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridVinculo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cadastro, Me.endereco})
        Me.GridVinculo.Location = New System.Drawing.Point(9, 111)
        Me.GridVinculo.MultiSelect = False
        Me.GridVinculo.Name = "GridVinculo"
        Me.GridVinculo.ReadOnly = True
        Me.GridVinculo.RowHeadersVisible = False
        Me.GridVinculo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridVinculo.Size = New System.Drawing.Size(718, 87)
        Me.GridVinculo.TabIndex = 113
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
        Me.endereco.Width = 600
        '
        'TxtEndImob
        '
        Me.TxtEndImob.Enabled = False
        Me.TxtEndImob.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtEndImob.Location = New System.Drawing.Point(82, 49)
        Me.TxtEndImob.MaxLength = 10
        Me.TxtEndImob.Name = "TxtEndImob"
        Me.TxtEndImob.Size = New System.Drawing.Size(645, 24)
        Me.TxtEndImob.TabIndex = 27
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(6, 53)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(70, 16)
        Me.Label59.TabIndex = 28
        Me.Label59.Text = "Endereço:"
        '
        'TxtNomeImob
        '
        Me.TxtNomeImob.Enabled = False
        Me.TxtNomeImob.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNomeImob.Location = New System.Drawing.Point(402, 19)
        Me.TxtNomeImob.MaxLength = 10
        Me.TxtNomeImob.Name = "TxtNomeImob"
        Me.TxtNomeImob.Size = New System.Drawing.Size(325, 24)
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
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(237, 23)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(81, 16)
        Me.Label60.TabIndex = 25
        Me.Label60.Text = "Contribuinte:"
        '
        'Button6
        '
        Me.Button6.Image = My.Resources.Resources.pesquisa
        Me.Button6.Location = New System.Drawing.Point(206, 18)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(25, 25)
        Me.Button6.TabIndex = 18
        Me.Button6.UseVisualStyleBackColor = True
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
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(6, 23)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(75, 16)
        Me.Label61.TabIndex = 17
        Me.Label61.Text = "Cadastro:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxtSocio)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Label53)
        Me.GroupBox3.Controls.Add(Me.CmbSocio)
        Me.GroupBox3.Controls.Add(Me.GridItens)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(739, 237)
        Me.GroupBox3.TabIndex = 144
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sócios"
        '
        'TxtSocio
        '
        Me.TxtSocio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtSocio.Location = New System.Drawing.Point(93, 12)
        Me.TxtSocio.MaxLength = 10
        Me.TxtSocio.Name = "TxtSocio"
        Me.TxtSocio.Size = New System.Drawing.Size(56, 24)
        Me.TxtSocio.TabIndex = 141
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.excluir1
        Me.Button3.Location = New System.Drawing.Point(702, 11)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 27)
        Me.Button3.TabIndex = 140
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.incluir_off
        Me.Button2.Location = New System.Drawing.Point(671, 11)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 27)
        Me.Button2.TabIndex = 139
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(12, 17)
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
        Me.CmbSocio.Location = New System.Drawing.Point(155, 12)
        Me.CmbSocio.Name = "CmbSocio"
        Me.CmbSocio.Size = New System.Drawing.Size(510, 24)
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
        Me.GridItens.Location = New System.Drawing.Point(15, 41)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.ReadOnly = True
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(712, 190)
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
        Me.nome.Width = 600
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Location = New System.Drawing.Point(817, 59)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(829, 538)
        Me.PainelConsulta.TabIndex = 26
        Me.PainelConsulta.Visible = False
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(6, 6)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(818, 527)
        Me.GridConsulta.TabIndex = 32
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
        'TxtExercicio
        '
        Me.TxtExercicio.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtExercicio.Enabled = False
        Me.TxtExercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtExercicio.Location = New System.Drawing.Point(69, 25)
        Me.TxtExercicio.MaxLength = 4
        Me.TxtExercicio.Name = "TxtExercicio"
        Me.TxtExercicio.Size = New System.Drawing.Size(44, 24)
        Me.TxtExercicio.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 16)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Exercício:"
        '
        'TxtVlrVenalTerritorial
        '
        Me.TxtVlrVenalTerritorial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtVlrVenalTerritorial.Enabled = False
        Me.TxtVlrVenalTerritorial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVlrVenalTerritorial.Location = New System.Drawing.Point(283, 25)
        Me.TxtVlrVenalTerritorial.MaxLength = 10
        Me.TxtVlrVenalTerritorial.Name = "TxtVlrVenalTerritorial"
        Me.TxtVlrVenalTerritorial.Size = New System.Drawing.Size(84, 24)
        Me.TxtVlrVenalTerritorial.TabIndex = 27
        Me.TxtVlrVenalTerritorial.Text = "0,00"
        Me.TxtVlrVenalTerritorial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(184, 30)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(98, 16)
        Me.Label54.TabIndex = 28
        Me.Label54.Text = "V. Venal Territ.:"
        '
        'TxtVlrVenalPredial
        '
        Me.TxtVlrVenalPredial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtVlrVenalPredial.Enabled = False
        Me.TxtVlrVenalPredial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVlrVenalPredial.Location = New System.Drawing.Point(479, 25)
        Me.TxtVlrVenalPredial.MaxLength = 10
        Me.TxtVlrVenalPredial.Name = "TxtVlrVenalPredial"
        Me.TxtVlrVenalPredial.Size = New System.Drawing.Size(84, 24)
        Me.TxtVlrVenalPredial.TabIndex = 29
        Me.TxtVlrVenalPredial.Text = "0,00"
        Me.TxtVlrVenalPredial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(373, 30)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(107, 16)
        Me.Label55.TabIndex = 30
        Me.Label55.Text = "V. Venal Predial:"
        '
        'TxtVenalTotal
        '
        Me.TxtVenalTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TxtVenalTotal.Enabled = False
        Me.TxtVenalTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVenalTotal.Location = New System.Drawing.Point(603, 25)
        Me.TxtVenalTotal.MaxLength = 10
        Me.TxtVenalTotal.Name = "TxtVenalTotal"
        Me.TxtVenalTotal.Size = New System.Drawing.Size(84, 24)
        Me.TxtVenalTotal.TabIndex = 31
        Me.TxtVenalTotal.Text = "0,00"
        Me.TxtVenalTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(569, 30)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(34, 16)
        Me.Label57.TabIndex = 32
        Me.Label57.Text = "Tot.:"
        '
        'txtValorReferência
        '
        Me.txtValorReferência.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.txtValorReferência.Enabled = False
        Me.txtValorReferência.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorReferência.Location = New System.Drawing.Point(741, 25)
        Me.txtValorReferência.MaxLength = 10
        Me.txtValorReferência.Name = "txtValorReferência"
        Me.txtValorReferência.Size = New System.Drawing.Size(84, 24)
        Me.txtValorReferência.TabIndex = 33
        Me.txtValorReferência.Text = "0,00"
        Me.txtValorReferência.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(692, 30)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(50, 16)
        Me.Label58.TabIndex = 34
        Me.Label58.Text = "V. Ref.:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.Location = New System.Drawing.Point(260, 48)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(139, 16)
        Me.Label64.TabIndex = 197
        Me.Label64.Text = "Destinação do Imóvel"
        '
        'CmbDestinacaoImovel
        '
        Me.CmbDestinacaoImovel.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.CmbDestinacaoImovel.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.CmbDestinacaoImovel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbDestinacaoImovel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbDestinacaoImovel.FormattingEnabled = True
        Me.CmbDestinacaoImovel.Items.AddRange(New Object() {"01 - Residencial", "02 - Comercial", "03 - Prestação de serviço", "04 - Industrial", "05 - Educacional", "06 - Lazer", "07 - Desportos", "08 - Religioso", "09 - Institucional", "10 - Transporte", "11 - Comunicação", "12 - Saúde", "13 - Hotelaria", "14 - Uso misto", "15 - Urbano com destinação rural", "16 - Bem de uso comum do povo", "17 - Saneamento", "99 - Não Residencial"})
        Me.CmbDestinacaoImovel.Location = New System.Drawing.Point(265, 67)
        Me.CmbDestinacaoImovel.Name = "CmbDestinacaoImovel"
        Me.CmbDestinacaoImovel.Size = New System.Drawing.Size(306, 24)
        Me.CmbDestinacaoImovel.TabIndex = 7
        '
        'FrmCadastro_Iptu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(832, 607)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.txtValorReferência)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.TxtVenalTotal)
        Me.Controls.Add(Me.TxtVlrVenalPredial)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.TxtVlrVenalTerritorial)
        Me.Controls.Add(Me.Label54)
        Me.Controls.Add(Me.TxtExercicio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmCadastro_Iptu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IPTU - Cadastramento"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GrBoxCalculo.ResumeLayout(False)
        Me.GrBoxCalculo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.DtGridSubPontos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridVinculo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PainelConsulta.ResumeLayout(False)
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
