''' <summary>
''' The change screen's designer part: New, which also creates its data object, and
''' InitializeComponent for the fields declared in FrmNfseAlteracao.vb and the
''' FrmNfseAlteracao.*.Designer.vb pieces: the toolbar, the search panel with its grid, and the
''' change panel with its four tabs (the note with provider and taker; fiscal data and service;
''' amounts; further information) and the two panels that compare the note with the register.
''' </summary>
Partial Public Class FrmNfseAlteracao

    Public Sub New()
        InitializeComponent()
        ' Created after InitializeComponent, so control setup cannot use it.
        dbNfse = New dbNfse
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            ' In Finally, so base disposal runs even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtPrestadorCpfCnpj = New System.Windows.Forms.TextBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.CboPrestadores = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtCodigoVerificacao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtNumNfse = New System.Windows.Forms.TextBox()
        Me.BtnPesquisar = New System.Windows.Forms.Button()
        Me.BtnLimpar = New System.Windows.Forms.Button()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PainelAlteracao = New System.Windows.Forms.Panel()
        Me.pnlAtualizarDadosCadastrais = New System.Windows.Forms.Panel()
        Me.pnlAtualizarDadosFiscais = New System.Windows.Forms.Panel()
        Me.TcAlteracao = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame1 = New System.Windows.Forms.Panel()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Frame3 = New System.Windows.Forms.Panel()
        Me.groupNfse = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNfseNum = New System.Windows.Forms.TextBox()
        Me.lblNfsSubstituida = New System.Windows.Forms.Label()
        Me.txtNfseNumSubstituida = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtNfseCodigoVerificacao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpCompetencia = New System.Windows.Forms.DateTimePicker()
        Me.labelEmissao = New System.Windows.Forms.Label()
        Me.dtpEmissao = New System.Windows.Forms.DateTimePicker()
        Me.txtNfseID = New System.Windows.Forms.TextBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtPrestadorDoc = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txtPrestadorInscricaoMunicipal = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtPrestadorInscricaoEstadual = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtPrestadorRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.txtPrestadorNomeFantasia = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txtPrestadorLogradouro = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtPrestadorNumero = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtPrestadorComplemento = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPrestadorBairro = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtPrestadorCidade = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtPrestadorCep = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtPrestadorTelefone = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtPrestadorEmail = New System.Windows.Forms.TextBox()
        Me.btnAtualizarPrestador = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtTomadorCpfCnpj = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTomadorInscricaoMunicipal = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTomadorInscricaoEstadual = New System.Windows.Forms.TextBox()
        Me.lblTomadorRazaoSocial = New System.Windows.Forms.Label()
        Me.txtTomadorRazaoSocial = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtTomadorLogradouro = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtTomadorNumero = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtTomadorComplemento = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtTomadorBairro = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtTomadorCidade = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtTomadorCep = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtTomadorTelefone = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtTomadorEmail = New System.Windows.Forms.TextBox()
        Me.btnAtualizarTomador = New System.Windows.Forms.Button()
        Me.txtPrestadorCidadeCod = New System.Windows.Forms.TextBox()
        Me.txtTomadorCidadeCod = New System.Windows.Forms.TextBox()
        Me.txtTomadorCidadeIbge = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboExigibilidade = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtNumeroProcesso = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cboRegime = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cboIncentivoFiscal = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboOptanteSimples = New System.Windows.Forms.ComboBox()
        Me.btnAtualizarDadosFiscais = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cboIncidenciaUF = New System.Windows.Forms.ComboBox()
        Me.cboIncidenciaCidade = New System.Windows.Forms.ComboBox()
        Me.txtIncidencia = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboPrestacaoUF = New System.Windows.Forms.ComboBox()
        Me.cboPrestacaoCidade = New System.Windows.Forms.ComboBox()
        Me.txtPrestacao = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboCNAE = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboServico = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.grdServicos = New DevExpress.XtraGrid.GridControl()
        Me.grdViewServicos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Discriminacao = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ValorUnitario = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Quantidade = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ValorTotal = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtBasePIS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaPIS = New System.Windows.Forms.TextBox()
        Me.txtValorPIS = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtBaseCOFINS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaCOFINS = New System.Windows.Forms.TextBox()
        Me.txtValorCOFINS = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtBaseINSS = New System.Windows.Forms.TextBox()
        Me.txtAliquotaINSS = New System.Windows.Forms.TextBox()
        Me.txtValorINSS = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtBaseIR = New System.Windows.Forms.TextBox()
        Me.txtAliquotaIR = New System.Windows.Forms.TextBox()
        Me.txtValorIR = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtBaseCSLL = New System.Windows.Forms.TextBox()
        Me.txtAliquotaCSLL = New System.Windows.Forms.TextBox()
        Me.txtValorCSLL = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtOutrasRetencoes = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtDescontoCondicionado = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtDescontoIncondicionado = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtValorDeducoes = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txtValorServicos = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtBaseCalculo = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtAliquota = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtValorISS = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cboRetido = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtValorISSRetido = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtValorRecolher = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtValorTributos = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtValorLiquido = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtCodigoObra = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtArt = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtInformacoesAdicionais = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.lblTipoUsuario = New System.Windows.Forms.Label()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.lblNomeFantasiaTitulo = New System.Windows.Forms.Label()
        Me.lblNomeFantasia = New System.Windows.Forms.Label()
        Me.lblCadNomeFantasiaTitulo = New System.Windows.Forms.Label()
        Me.lblCadNomeFantasia = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.lblNfseRazaoSocial = New System.Windows.Forms.Label()
        Me.lblCadRazaoSocial = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.lblNfseCpfCnpj = New System.Windows.Forms.Label()
        Me.lblCadCpfCnpj = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.lblNfseInscMunicipal = New System.Windows.Forms.Label()
        Me.lblCadInscMunicipal = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.lblNfseInscEstadual = New System.Windows.Forms.Label()
        Me.lblCadInscEstadual = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.lblNfseLogradouro = New System.Windows.Forms.Label()
        Me.lblCadLogradouro = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.lblNfseComplemento = New System.Windows.Forms.Label()
        Me.lblCadComplemento = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.lblNfseBairro = New System.Windows.Forms.Label()
        Me.lblCadBairro = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.lblNfseCidade = New System.Windows.Forms.Label()
        Me.lblCadCidade = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.lblNfseCep = New System.Windows.Forms.Label()
        Me.lblCadCep = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.lblNfseTelefone = New System.Windows.Forms.Label()
        Me.lblCadTelefone = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.lblNfseEmail = New System.Windows.Forms.Label()
        Me.lblCadEmail = New System.Windows.Forms.Label()
        Me.lblCidadeCod = New System.Windows.Forms.Label()
        Me.lblCidadeIbge = New System.Windows.Forms.Label()
        Me.txtTipoAtualizacao = New System.Windows.Forms.TextBox()
        Me.btnAtualizarDadosCadastrais = New System.Windows.Forms.Button()
        Me.btnFecharDadosCadastrais = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label145 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.lblNfseExigibilidade = New System.Windows.Forms.Label()
        Me.lblCadExigibilidade = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.lblNfseRegime = New System.Windows.Forms.Label()
        Me.lblCadRegime = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.lblNfseOptanteSimples = New System.Windows.Forms.Label()
        Me.lblCadOptanteSimples = New System.Windows.Forms.Label()
        Me.btnAtualizarDadosFiscaisPnl = New System.Windows.Forms.Button()
        Me.btnFecharDadosFiscais = New System.Windows.Forms.Button()
        Me.ToolBotoes.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PainelAlteracao.SuspendLayout()
        Me.pnlAtualizarDadosCadastrais.SuspendLayout()
        Me.pnlAtualizarDadosFiscais.SuspendLayout()
        Me.TcAlteracao.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.groupNfse.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripSeparator2})
        Me.ToolBotoes.Name = "ToolBotoes"
        '
        'BtNovo
        '
        Me.BtNovo.Name = "BtNovo"
        Me.BtNovo.Text = "Novo"
        Me.BtNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtAlterar
        '
        Me.BtAlterar.Name = "BtAlterar"
        Me.BtAlterar.Text = "Alterar"
        Me.BtAlterar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtSalvar
        '
        Me.BtSalvar.Name = "BtSalvar"
        Me.BtSalvar.Text = "Salvar"
        Me.BtSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtExcluir
        '
        Me.BtExcluir.Name = "BtExcluir"
        Me.BtExcluir.Text = "Excluir"
        Me.BtExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtCancela
        '
        Me.BtCancela.Name = "BtCancela"
        Me.BtCancela.Text = "Cancelar"
        Me.BtCancela.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'BtUltimo
        '
        Me.BtUltimo.Name = "BtUltimo"
        Me.BtUltimo.Text = "Último"
        Me.BtUltimo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtProximo
        '
        Me.BtProximo.Name = "BtProximo"
        Me.BtProximo.Text = "Próximo"
        Me.BtProximo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtAnterior
        '
        Me.BtAnterior.Name = "BtAnterior"
        Me.BtAnterior.Text = "Anterior"
        Me.BtAnterior.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtPrimeiro
        '
        Me.BtPrimeiro.Name = "BtPrimeiro"
        Me.BtPrimeiro.Text = "Primeiro"
        Me.BtPrimeiro.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'BtPesquisar
        '
        Me.BtPesquisar.Name = "BtPesquisar"
        Me.BtPesquisar.Text = "Pesquisar"
        Me.BtPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'PainelConsulta
        '
        Me.PainelConsulta.Controls.Add(Me.GroupBox1)
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Location = New System.Drawing.Point(2, 28)
        Me.PainelConsulta.Size = New System.Drawing.Size(984, 560)
        Me.PainelConsulta.Name = "PainelConsulta"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TxtPrestadorCpfCnpj)
        Me.GroupBox1.Controls.Add(Me.btnImprimir)
        Me.GroupBox1.Controls.Add(Me.CboPrestadores)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtCodigoVerificacao)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtNumNfse)
        Me.GroupBox1.Controls.Add(Me.BtnPesquisar)
        Me.GroupBox1.Controls.Add(Me.BtnLimpar)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(972, 74)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "Pesquisar notas"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 14)
        Me.Label9.Size = New System.Drawing.Size(200, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "CPF/CNPJ do prestador"
        Me.Label9.AutoSize = True
        '
        'TxtPrestadorCpfCnpj
        '
        Me.TxtPrestadorCpfCnpj.Location = New System.Drawing.Point(10, 30)
        Me.TxtPrestadorCpfCnpj.Size = New System.Drawing.Size(130, 22)
        Me.TxtPrestadorCpfCnpj.Name = "TxtPrestadorCpfCnpj"
        '
        'btnImprimir
        '
        Me.btnImprimir.Location = New System.Drawing.Point(148, 29)
        Me.btnImprimir.Size = New System.Drawing.Size(30, 24)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Text = "..."
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'CboPrestadores
        '
        Me.CboPrestadores.Location = New System.Drawing.Point(184, 30)
        Me.CboPrestadores.Size = New System.Drawing.Size(330, 24)
        Me.CboPrestadores.Name = "CboPrestadores"
        Me.CboPrestadores.FormattingEnabled = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(524, 14)
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Código de verificação"
        Me.Label2.AutoSize = True
        '
        'TxtCodigoVerificacao
        '
        Me.TxtCodigoVerificacao.Location = New System.Drawing.Point(524, 30)
        Me.TxtCodigoVerificacao.Size = New System.Drawing.Size(150, 22)
        Me.TxtCodigoVerificacao.Name = "TxtCodigoVerificacao"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(682, 14)
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Número da NFS-e"
        Me.Label1.AutoSize = True
        '
        'TxtNumNfse
        '
        Me.TxtNumNfse.Location = New System.Drawing.Point(682, 30)
        Me.TxtNumNfse.Size = New System.Drawing.Size(100, 22)
        Me.TxtNumNfse.Name = "TxtNumNfse"
        '
        'BtnPesquisar
        '
        Me.BtnPesquisar.Location = New System.Drawing.Point(790, 28)
        Me.BtnPesquisar.Size = New System.Drawing.Size(100, 26)
        Me.BtnPesquisar.Name = "BtnPesquisar"
        Me.BtnPesquisar.Text = "Pesquisar"
        Me.BtnPesquisar.UseVisualStyleBackColor = True
        '
        'BtnLimpar
        '
        Me.BtnLimpar.Location = New System.Drawing.Point(898, 28)
        Me.BtnLimpar.Size = New System.Drawing.Size(90, 26)
        Me.BtnLimpar.Name = "BtnLimpar"
        Me.BtnLimpar.Text = "Limpar"
        Me.BtnLimpar.UseVisualStyleBackColor = True
        '
        'GridConsulta
        '
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        Me.GridConsulta.Location = New System.Drawing.Point(6, 84)
        Me.GridConsulta.Size = New System.Drawing.Size(972, 470)
        Me.GridConsulta.Name = "GridConsulta"
        '
        'GridView1
        '
        Me.GridView1.GridControl = Me.GridConsulta
        Me.GridView1.Name = "GridView1"
        '
        'PainelAlteracao
        '
        Me.PainelAlteracao.Controls.Add(Me.pnlAtualizarDadosCadastrais)
        Me.PainelAlteracao.Controls.Add(Me.pnlAtualizarDadosFiscais)
        Me.PainelAlteracao.Controls.Add(Me.TcAlteracao)
        Me.PainelAlteracao.Location = New System.Drawing.Point(2, 28)
        Me.PainelAlteracao.Size = New System.Drawing.Size(984, 560)
        Me.PainelAlteracao.Name = "PainelAlteracao"
        Me.PainelAlteracao.Visible = False
        '
        'pnlAtualizarDadosCadastrais
        '
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Panel2)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label115)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label116)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNomeFantasiaTitulo)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNomeFantasia)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadNomeFantasiaTitulo)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadNomeFantasia)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label70)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseRazaoSocial)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadRazaoSocial)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label71)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseCpfCnpj)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadCpfCnpj)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label72)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseInscMunicipal)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadInscMunicipal)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label73)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseInscEstadual)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadInscEstadual)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label74)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseLogradouro)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadLogradouro)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label75)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseComplemento)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadComplemento)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label76)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseBairro)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadBairro)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label78)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseCidade)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadCidade)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label79)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseCep)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadCep)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label80)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseTelefone)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadTelefone)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.Label82)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblNfseEmail)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCadEmail)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCidadeCod)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.lblCidadeIbge)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.txtTipoAtualizacao)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.btnAtualizarDadosCadastrais)
        Me.pnlAtualizarDadosCadastrais.Controls.Add(Me.btnFecharDadosCadastrais)
        Me.pnlAtualizarDadosCadastrais.Location = New System.Drawing.Point(130, 70)
        Me.pnlAtualizarDadosCadastrais.Size = New System.Drawing.Size(720, 440)
        Me.pnlAtualizarDadosCadastrais.Name = "pnlAtualizarDadosCadastrais"
        Me.pnlAtualizarDadosCadastrais.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAtualizarDadosCadastrais.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlAtualizarDadosCadastrais.Visible = False
        '
        'pnlAtualizarDadosFiscais
        '
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.Panel3)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.Label135)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.Label144)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.Label85)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.lblNfseExigibilidade)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.lblCadExigibilidade)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.Label86)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.lblNfseRegime)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.lblCadRegime)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.Label87)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.lblNfseOptanteSimples)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.lblCadOptanteSimples)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.btnAtualizarDadosFiscaisPnl)
        Me.pnlAtualizarDadosFiscais.Controls.Add(Me.btnFecharDadosFiscais)
        Me.pnlAtualizarDadosFiscais.Location = New System.Drawing.Point(180, 120)
        Me.pnlAtualizarDadosFiscais.Size = New System.Drawing.Size(640, 220)
        Me.pnlAtualizarDadosFiscais.Name = "pnlAtualizarDadosFiscais"
        Me.pnlAtualizarDadosFiscais.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAtualizarDadosFiscais.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlAtualizarDadosFiscais.Visible = False
        '
        'TcAlteracao
        '
        Me.TcAlteracao.Controls.Add(Me.TabPage1)
        Me.TcAlteracao.Controls.Add(Me.TabPage2)
        Me.TcAlteracao.Controls.Add(Me.TabPage3)
        Me.TcAlteracao.Controls.Add(Me.TabPage4)
        Me.TcAlteracao.Location = New System.Drawing.Point(0, 0)
        Me.TcAlteracao.Size = New System.Drawing.Size(984, 560)
        Me.TcAlteracao.Name = "TcAlteracao"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Frame)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Text = "Nota, prestador e tomador"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Frame
        '
        Me.Frame.Controls.Add(Me.groupNfse)
        Me.Frame.Controls.Add(Me.GroupBox9)
        Me.Frame.Controls.Add(Me.GroupBox5)
        Me.Frame.Name = "Frame"
        Me.Frame.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Frame1)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Text = "Dados fiscais e serviço"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Frame1
        '
        Me.Frame1.Controls.Add(Me.GroupBox4)
        Me.Frame1.Controls.Add(Me.GroupBox3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Frame2)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Text = "Valores"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Frame2
        '
        Me.Frame2.Controls.Add(Me.GroupBox2)
        Me.Frame2.Controls.Add(Me.GroupBox6)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Frame3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Text = "Informações adicionais"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Frame3
        '
        Me.Frame3.Controls.Add(Me.GroupBox7)
        Me.Frame3.Controls.Add(Me.GroupBox8)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        '
        'groupNfse
        '
        Me.groupNfse.Controls.Add(Me.Label3)
        Me.groupNfse.Controls.Add(Me.txtNfseNum)
        Me.groupNfse.Controls.Add(Me.lblNfsSubstituida)
        Me.groupNfse.Controls.Add(Me.txtNfseNumSubstituida)
        Me.groupNfse.Controls.Add(Me.Label6)
        Me.groupNfse.Controls.Add(Me.txtNfseCodigoVerificacao)
        Me.groupNfse.Controls.Add(Me.Label7)
        Me.groupNfse.Controls.Add(Me.dtpCompetencia)
        Me.groupNfse.Controls.Add(Me.labelEmissao)
        Me.groupNfse.Controls.Add(Me.dtpEmissao)
        Me.groupNfse.Controls.Add(Me.txtNfseID)
        Me.groupNfse.Location = New System.Drawing.Point(6, 4)
        Me.groupNfse.Size = New System.Drawing.Size(964, 64)
        Me.groupNfse.Name = "groupNfse"
        Me.groupNfse.Text = "Nota"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 12)
        Me.Label3.Size = New System.Drawing.Size(200, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Número"
        Me.Label3.AutoSize = True
        '
        'txtNfseNum
        '
        Me.txtNfseNum.Location = New System.Drawing.Point(10, 28)
        Me.txtNfseNum.Size = New System.Drawing.Size(100, 22)
        Me.txtNfseNum.Name = "txtNfseNum"
        '
        'lblNfsSubstituida
        '
        Me.lblNfsSubstituida.Location = New System.Drawing.Point(118, 12)
        Me.lblNfsSubstituida.Size = New System.Drawing.Size(200, 16)
        Me.lblNfsSubstituida.Name = "lblNfsSubstituida"
        Me.lblNfsSubstituida.Text = "Nº da nota substituída"
        Me.lblNfsSubstituida.AutoSize = True
        '
        'txtNfseNumSubstituida
        '
        Me.txtNfseNumSubstituida.Location = New System.Drawing.Point(118, 28)
        Me.txtNfseNumSubstituida.Size = New System.Drawing.Size(140, 22)
        Me.txtNfseNumSubstituida.Name = "txtNfseNumSubstituida"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(266, 12)
        Me.Label6.Size = New System.Drawing.Size(200, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Código de verificação"
        Me.Label6.AutoSize = True
        '
        'txtNfseCodigoVerificacao
        '
        Me.txtNfseCodigoVerificacao.Location = New System.Drawing.Point(266, 28)
        Me.txtNfseCodigoVerificacao.Size = New System.Drawing.Size(170, 22)
        Me.txtNfseCodigoVerificacao.Name = "txtNfseCodigoVerificacao"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(444, 12)
        Me.Label7.Size = New System.Drawing.Size(200, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Competência"
        Me.Label7.AutoSize = True
        '
        'dtpCompetencia
        '
        Me.dtpCompetencia.Location = New System.Drawing.Point(444, 28)
        Me.dtpCompetencia.Size = New System.Drawing.Size(120, 22)
        Me.dtpCompetencia.Name = "dtpCompetencia"
        Me.dtpCompetencia.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpCompetencia.CustomFormat = "dd/MM/yyyy"
        '
        'labelEmissao
        '
        Me.labelEmissao.Location = New System.Drawing.Point(572, 12)
        Me.labelEmissao.Size = New System.Drawing.Size(200, 16)
        Me.labelEmissao.Name = "labelEmissao"
        Me.labelEmissao.Text = "Emissão"
        Me.labelEmissao.AutoSize = True
        '
        'dtpEmissao
        '
        Me.dtpEmissao.Location = New System.Drawing.Point(572, 28)
        Me.dtpEmissao.Size = New System.Drawing.Size(170, 22)
        Me.dtpEmissao.Name = "dtpEmissao"
        Me.dtpEmissao.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEmissao.CustomFormat = "dd/MM/yyyy"
        '
        'txtNfseID
        '
        Me.txtNfseID.Location = New System.Drawing.Point(0, 0)
        Me.txtNfseID.Size = New System.Drawing.Size(10, 10)
        Me.txtNfseID.Name = "txtNfseID"
        Me.txtNfseID.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label68)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorDoc)
        Me.GroupBox9.Controls.Add(Me.Label66)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorInscricaoMunicipal)
        Me.GroupBox9.Controls.Add(Me.Label65)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorInscricaoEstadual)
        Me.GroupBox9.Controls.Add(Me.Label69)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorRazaoSocial)
        Me.GroupBox9.Controls.Add(Me.Label67)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorNomeFantasia)
        Me.GroupBox9.Controls.Add(Me.Label64)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorLogradouro)
        Me.GroupBox9.Controls.Add(Me.Label63)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorNumero)
        Me.GroupBox9.Controls.Add(Me.Label62)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorComplemento)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorBairro)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorCidade)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorCep)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorTelefone)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorEmail)
        Me.GroupBox9.Controls.Add(Me.btnAtualizarPrestador)
        Me.GroupBox9.Controls.Add(Me.txtPrestadorCidadeCod)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 72)
        Me.GroupBox9.Size = New System.Drawing.Size(486, 420)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Text = "Prestador"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.txtTomadorCpfCnpj)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.txtTomadorInscricaoMunicipal)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.txtTomadorInscricaoEstadual)
        Me.GroupBox5.Controls.Add(Me.lblTomadorRazaoSocial)
        Me.GroupBox5.Controls.Add(Me.txtTomadorRazaoSocial)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Controls.Add(Me.txtTomadorLogradouro)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.txtTomadorNumero)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.txtTomadorComplemento)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.txtTomadorBairro)
        Me.GroupBox5.Controls.Add(Me.Label30)
        Me.GroupBox5.Controls.Add(Me.txtTomadorCidade)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.txtTomadorCep)
        Me.GroupBox5.Controls.Add(Me.Label32)
        Me.GroupBox5.Controls.Add(Me.txtTomadorTelefone)
        Me.GroupBox5.Controls.Add(Me.Label33)
        Me.GroupBox5.Controls.Add(Me.txtTomadorEmail)
        Me.GroupBox5.Controls.Add(Me.btnAtualizarTomador)
        Me.GroupBox5.Controls.Add(Me.txtTomadorCidadeCod)
        Me.GroupBox5.Controls.Add(Me.txtTomadorCidadeIbge)
        Me.GroupBox5.Location = New System.Drawing.Point(498, 72)
        Me.GroupBox5.Size = New System.Drawing.Size(472, 420)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Text = "Tomador"
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(10, 18)
        Me.Label68.Size = New System.Drawing.Size(200, 16)
        Me.Label68.Name = "Label68"
        Me.Label68.Text = "CPF/CNPJ"
        Me.Label68.AutoSize = True
        '
        'txtPrestadorDoc
        '
        Me.txtPrestadorDoc.Location = New System.Drawing.Point(10, 34)
        Me.txtPrestadorDoc.Size = New System.Drawing.Size(150, 22)
        Me.txtPrestadorDoc.Name = "txtPrestadorDoc"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(168, 18)
        Me.Label66.Size = New System.Drawing.Size(200, 16)
        Me.Label66.Name = "Label66"
        Me.Label66.Text = "Inscrição municipal"
        Me.Label66.AutoSize = True
        '
        'txtPrestadorInscricaoMunicipal
        '
        Me.txtPrestadorInscricaoMunicipal.Location = New System.Drawing.Point(168, 34)
        Me.txtPrestadorInscricaoMunicipal.Size = New System.Drawing.Size(140, 22)
        Me.txtPrestadorInscricaoMunicipal.Name = "txtPrestadorInscricaoMunicipal"
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(316, 18)
        Me.Label65.Size = New System.Drawing.Size(200, 16)
        Me.Label65.Name = "Label65"
        Me.Label65.Text = "Inscrição estadual"
        Me.Label65.AutoSize = True
        '
        'txtPrestadorInscricaoEstadual
        '
        Me.txtPrestadorInscricaoEstadual.Location = New System.Drawing.Point(316, 34)
        Me.txtPrestadorInscricaoEstadual.Size = New System.Drawing.Size(150, 22)
        Me.txtPrestadorInscricaoEstadual.Name = "txtPrestadorInscricaoEstadual"
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(10, 62)
        Me.Label69.Size = New System.Drawing.Size(200, 16)
        Me.Label69.Name = "Label69"
        Me.Label69.Text = "Razão social"
        Me.Label69.AutoSize = True
        '
        'txtPrestadorRazaoSocial
        '
        Me.txtPrestadorRazaoSocial.Location = New System.Drawing.Point(10, 78)
        Me.txtPrestadorRazaoSocial.Size = New System.Drawing.Size(462, 22)
        Me.txtPrestadorRazaoSocial.Name = "txtPrestadorRazaoSocial"
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(10, 106)
        Me.Label67.Size = New System.Drawing.Size(200, 16)
        Me.Label67.Name = "Label67"
        Me.Label67.Text = "Nome fantasia"
        Me.Label67.AutoSize = True
        '
        'txtPrestadorNomeFantasia
        '
        Me.txtPrestadorNomeFantasia.Location = New System.Drawing.Point(10, 122)
        Me.txtPrestadorNomeFantasia.Size = New System.Drawing.Size(462, 22)
        Me.txtPrestadorNomeFantasia.Name = "txtPrestadorNomeFantasia"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(10, 150)
        Me.Label64.Size = New System.Drawing.Size(200, 16)
        Me.Label64.Name = "Label64"
        Me.Label64.Text = "Logradouro"
        Me.Label64.AutoSize = True
        '
        'txtPrestadorLogradouro
        '
        Me.txtPrestadorLogradouro.Location = New System.Drawing.Point(10, 166)
        Me.txtPrestadorLogradouro.Size = New System.Drawing.Size(300, 22)
        Me.txtPrestadorLogradouro.Name = "txtPrestadorLogradouro"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(318, 150)
        Me.Label63.Size = New System.Drawing.Size(200, 16)
        Me.Label63.Name = "Label63"
        Me.Label63.Text = "Número"
        Me.Label63.AutoSize = True
        '
        'txtPrestadorNumero
        '
        Me.txtPrestadorNumero.Location = New System.Drawing.Point(318, 166)
        Me.txtPrestadorNumero.Size = New System.Drawing.Size(70, 22)
        Me.txtPrestadorNumero.Name = "txtPrestadorNumero"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(396, 150)
        Me.Label62.Size = New System.Drawing.Size(200, 16)
        Me.Label62.Name = "Label62"
        Me.Label62.Text = "Complemento"
        Me.Label62.AutoSize = True
        '
        'txtPrestadorComplemento
        '
        Me.txtPrestadorComplemento.Location = New System.Drawing.Point(396, 166)
        Me.txtPrestadorComplemento.Size = New System.Drawing.Size(76, 22)
        Me.txtPrestadorComplemento.Name = "txtPrestadorComplemento"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 194)
        Me.Label16.Size = New System.Drawing.Size(200, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Bairro"
        Me.Label16.AutoSize = True
        '
        'txtPrestadorBairro
        '
        Me.txtPrestadorBairro.Location = New System.Drawing.Point(10, 210)
        Me.txtPrestadorBairro.Size = New System.Drawing.Size(200, 22)
        Me.txtPrestadorBairro.Name = "txtPrestadorBairro"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(218, 194)
        Me.Label15.Size = New System.Drawing.Size(200, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Cidade-UF"
        Me.Label15.AutoSize = True
        '
        'txtPrestadorCidade
        '
        Me.txtPrestadorCidade.Location = New System.Drawing.Point(218, 210)
        Me.txtPrestadorCidade.Size = New System.Drawing.Size(170, 22)
        Me.txtPrestadorCidade.Name = "txtPrestadorCidade"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(396, 194)
        Me.Label14.Size = New System.Drawing.Size(200, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "CEP"
        Me.Label14.AutoSize = True
        '
        'txtPrestadorCep
        '
        Me.txtPrestadorCep.Location = New System.Drawing.Point(396, 210)
        Me.txtPrestadorCep.Size = New System.Drawing.Size(76, 22)
        Me.txtPrestadorCep.Name = "txtPrestadorCep"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 238)
        Me.Label13.Size = New System.Drawing.Size(200, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Telefone"
        Me.Label13.AutoSize = True
        '
        'txtPrestadorTelefone
        '
        Me.txtPrestadorTelefone.Location = New System.Drawing.Point(10, 254)
        Me.txtPrestadorTelefone.Size = New System.Drawing.Size(150, 22)
        Me.txtPrestadorTelefone.Name = "txtPrestadorTelefone"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(168, 238)
        Me.Label12.Size = New System.Drawing.Size(200, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "E-mail"
        Me.Label12.AutoSize = True
        '
        'txtPrestadorEmail
        '
        Me.txtPrestadorEmail.Location = New System.Drawing.Point(168, 254)
        Me.txtPrestadorEmail.Size = New System.Drawing.Size(304, 22)
        Me.txtPrestadorEmail.Name = "txtPrestadorEmail"
        '
        'btnAtualizarPrestador
        '
        Me.btnAtualizarPrestador.Location = New System.Drawing.Point(10, 290)
        Me.btnAtualizarPrestador.Size = New System.Drawing.Size(220, 28)
        Me.btnAtualizarPrestador.Name = "btnAtualizarPrestador"
        Me.btnAtualizarPrestador.Text = "Comparar com o cadastro"
        Me.btnAtualizarPrestador.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(10, 18)
        Me.Label25.Size = New System.Drawing.Size(200, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "CPF/CNPJ"
        Me.Label25.AutoSize = True
        '
        'txtTomadorCpfCnpj
        '
        Me.txtTomadorCpfCnpj.Location = New System.Drawing.Point(10, 34)
        Me.txtTomadorCpfCnpj.Size = New System.Drawing.Size(150, 22)
        Me.txtTomadorCpfCnpj.Name = "txtTomadorCpfCnpj"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(168, 18)
        Me.Label4.Size = New System.Drawing.Size(200, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Inscrição municipal"
        Me.Label4.AutoSize = True
        '
        'txtTomadorInscricaoMunicipal
        '
        Me.txtTomadorInscricaoMunicipal.Location = New System.Drawing.Point(168, 34)
        Me.txtTomadorInscricaoMunicipal.Size = New System.Drawing.Size(136, 22)
        Me.txtTomadorInscricaoMunicipal.Name = "txtTomadorInscricaoMunicipal"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(312, 18)
        Me.Label8.Size = New System.Drawing.Size(200, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Inscrição estadual"
        Me.Label8.AutoSize = True
        '
        'txtTomadorInscricaoEstadual
        '
        Me.txtTomadorInscricaoEstadual.Location = New System.Drawing.Point(312, 34)
        Me.txtTomadorInscricaoEstadual.Size = New System.Drawing.Size(140, 22)
        Me.txtTomadorInscricaoEstadual.Name = "txtTomadorInscricaoEstadual"
        '
        'lblTomadorRazaoSocial
        '
        Me.lblTomadorRazaoSocial.Location = New System.Drawing.Point(10, 62)
        Me.lblTomadorRazaoSocial.Size = New System.Drawing.Size(200, 16)
        Me.lblTomadorRazaoSocial.Name = "lblTomadorRazaoSocial"
        Me.lblTomadorRazaoSocial.Text = "Razão social"
        Me.lblTomadorRazaoSocial.AutoSize = True
        '
        'txtTomadorRazaoSocial
        '
        Me.txtTomadorRazaoSocial.Location = New System.Drawing.Point(10, 78)
        Me.txtTomadorRazaoSocial.Size = New System.Drawing.Size(450, 22)
        Me.txtTomadorRazaoSocial.Name = "txtTomadorRazaoSocial"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 106)
        Me.Label26.Size = New System.Drawing.Size(200, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Logradouro"
        Me.Label26.AutoSize = True
        '
        'txtTomadorLogradouro
        '
        Me.txtTomadorLogradouro.Location = New System.Drawing.Point(10, 122)
        Me.txtTomadorLogradouro.Size = New System.Drawing.Size(290, 22)
        Me.txtTomadorLogradouro.Name = "txtTomadorLogradouro"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(308, 106)
        Me.Label27.Size = New System.Drawing.Size(200, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Número"
        Me.Label27.AutoSize = True
        '
        'txtTomadorNumero
        '
        Me.txtTomadorNumero.Location = New System.Drawing.Point(308, 122)
        Me.txtTomadorNumero.Size = New System.Drawing.Size(70, 22)
        Me.txtTomadorNumero.Name = "txtTomadorNumero"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(386, 106)
        Me.Label28.Size = New System.Drawing.Size(200, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Complemento"
        Me.Label28.AutoSize = True
        '
        'txtTomadorComplemento
        '
        Me.txtTomadorComplemento.Location = New System.Drawing.Point(386, 122)
        Me.txtTomadorComplemento.Size = New System.Drawing.Size(74, 22)
        Me.txtTomadorComplemento.Name = "txtTomadorComplemento"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(10, 150)
        Me.Label29.Size = New System.Drawing.Size(200, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Bairro"
        Me.Label29.AutoSize = True
        '
        'txtTomadorBairro
        '
        Me.txtTomadorBairro.Location = New System.Drawing.Point(10, 166)
        Me.txtTomadorBairro.Size = New System.Drawing.Size(190, 22)
        Me.txtTomadorBairro.Name = "txtTomadorBairro"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(208, 150)
        Me.Label30.Size = New System.Drawing.Size(200, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "Cidade-UF"
        Me.Label30.AutoSize = True
        '
        'txtTomadorCidade
        '
        Me.txtTomadorCidade.Location = New System.Drawing.Point(208, 166)
        Me.txtTomadorCidade.Size = New System.Drawing.Size(170, 22)
        Me.txtTomadorCidade.Name = "txtTomadorCidade"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(386, 150)
        Me.Label31.Size = New System.Drawing.Size(200, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Text = "CEP"
        Me.Label31.AutoSize = True
        '
        'txtTomadorCep
        '
        Me.txtTomadorCep.Location = New System.Drawing.Point(386, 166)
        Me.txtTomadorCep.Size = New System.Drawing.Size(74, 22)
        Me.txtTomadorCep.Name = "txtTomadorCep"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(10, 194)
        Me.Label32.Size = New System.Drawing.Size(200, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "Telefone"
        Me.Label32.AutoSize = True
        '
        'txtTomadorTelefone
        '
        Me.txtTomadorTelefone.Location = New System.Drawing.Point(10, 210)
        Me.txtTomadorTelefone.Size = New System.Drawing.Size(150, 22)
        Me.txtTomadorTelefone.Name = "txtTomadorTelefone"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(168, 194)
        Me.Label33.Size = New System.Drawing.Size(200, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Text = "E-mail"
        Me.Label33.AutoSize = True
        '
        'txtTomadorEmail
        '
        Me.txtTomadorEmail.Location = New System.Drawing.Point(168, 210)
        Me.txtTomadorEmail.Size = New System.Drawing.Size(292, 22)
        Me.txtTomadorEmail.Name = "txtTomadorEmail"
        '
        'btnAtualizarTomador
        '
        Me.btnAtualizarTomador.Location = New System.Drawing.Point(10, 246)
        Me.btnAtualizarTomador.Size = New System.Drawing.Size(220, 28)
        Me.btnAtualizarTomador.Name = "btnAtualizarTomador"
        Me.btnAtualizarTomador.Text = "Comparar com o cadastro"
        Me.btnAtualizarTomador.UseVisualStyleBackColor = True
        '
        'txtPrestadorCidadeCod
        '
        Me.txtPrestadorCidadeCod.Location = New System.Drawing.Point(0, 0)
        Me.txtPrestadorCidadeCod.Size = New System.Drawing.Size(10, 10)
        Me.txtPrestadorCidadeCod.Name = "txtPrestadorCidadeCod"
        Me.txtPrestadorCidadeCod.Visible = False
        '
        'txtTomadorCidadeCod
        '
        Me.txtTomadorCidadeCod.Location = New System.Drawing.Point(0, 0)
        Me.txtTomadorCidadeCod.Size = New System.Drawing.Size(10, 10)
        Me.txtTomadorCidadeCod.Name = "txtTomadorCidadeCod"
        Me.txtTomadorCidadeCod.Visible = False
        '
        'txtTomadorCidadeIbge
        '
        Me.txtTomadorCidadeIbge.Location = New System.Drawing.Point(0, 0)
        Me.txtTomadorCidadeIbge.Size = New System.Drawing.Size(10, 10)
        Me.txtTomadorCidadeIbge.Name = "txtTomadorCidadeIbge"
        Me.txtTomadorCidadeIbge.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label24)
        Me.GroupBox4.Controls.Add(Me.cboExigibilidade)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.txtNumeroProcesso)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.cboRegime)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.cboIncentivoFiscal)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.cboOptanteSimples)
        Me.GroupBox4.Controls.Add(Me.btnAtualizarDadosFiscais)
        Me.GroupBox4.Controls.Add(Me.Label23)
        Me.GroupBox4.Controls.Add(Me.cboIncidenciaUF)
        Me.GroupBox4.Controls.Add(Me.cboIncidenciaCidade)
        Me.GroupBox4.Controls.Add(Me.txtIncidencia)
        Me.GroupBox4.Controls.Add(Me.Label22)
        Me.GroupBox4.Controls.Add(Me.cboPrestacaoUF)
        Me.GroupBox4.Controls.Add(Me.cboPrestacaoCidade)
        Me.GroupBox4.Controls.Add(Me.txtPrestacao)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox4.Size = New System.Drawing.Size(964, 156)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Text = "Dados fiscais"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 12)
        Me.Label24.Size = New System.Drawing.Size(200, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "Exigibilidade do ISS"
        Me.Label24.AutoSize = True
        '
        'cboExigibilidade
        '
        Me.cboExigibilidade.Location = New System.Drawing.Point(10, 28)
        Me.cboExigibilidade.Size = New System.Drawing.Size(380, 24)
        Me.cboExigibilidade.Name = "cboExigibilidade"
        Me.cboExigibilidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(398, 12)
        Me.Label18.Size = New System.Drawing.Size(200, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Nº do processo"
        Me.Label18.AutoSize = True
        '
        'txtNumeroProcesso
        '
        Me.txtNumeroProcesso.Location = New System.Drawing.Point(398, 28)
        Me.txtNumeroProcesso.Size = New System.Drawing.Size(150, 22)
        Me.txtNumeroProcesso.Name = "txtNumeroProcesso"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(556, 12)
        Me.Label19.Size = New System.Drawing.Size(200, 16)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Regime especial de tributação"
        Me.Label19.AutoSize = True
        '
        'cboRegime
        '
        Me.cboRegime.Location = New System.Drawing.Point(556, 28)
        Me.cboRegime.Size = New System.Drawing.Size(396, 24)
        Me.cboRegime.Name = "cboRegime"
        Me.cboRegime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 56)
        Me.Label20.Size = New System.Drawing.Size(200, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Incentivo fiscal"
        Me.Label20.AutoSize = True
        '
        'cboIncentivoFiscal
        '
        Me.cboIncentivoFiscal.Location = New System.Drawing.Point(10, 72)
        Me.cboIncentivoFiscal.Size = New System.Drawing.Size(100, 24)
        Me.cboIncentivoFiscal.Name = "cboIncentivoFiscal"
        Me.cboIncentivoFiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(118, 56)
        Me.Label21.Size = New System.Drawing.Size(200, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Optante do Simples Nacional"
        Me.Label21.AutoSize = True
        '
        'cboOptanteSimples
        '
        Me.cboOptanteSimples.Location = New System.Drawing.Point(118, 72)
        Me.cboOptanteSimples.Size = New System.Drawing.Size(100, 24)
        Me.cboOptanteSimples.Name = "cboOptanteSimples"
        Me.cboOptanteSimples.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'btnAtualizarDadosFiscais
        '
        Me.btnAtualizarDadosFiscais.Location = New System.Drawing.Point(226, 70)
        Me.btnAtualizarDadosFiscais.Size = New System.Drawing.Size(200, 26)
        Me.btnAtualizarDadosFiscais.Name = "btnAtualizarDadosFiscais"
        Me.btnAtualizarDadosFiscais.Text = "Comparar com o cadastro"
        Me.btnAtualizarDadosFiscais.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 100)
        Me.Label23.Size = New System.Drawing.Size(200, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Município de incidência (UF, cidade, IBGE)"
        Me.Label23.AutoSize = True
        '
        'cboIncidenciaUF
        '
        Me.cboIncidenciaUF.Location = New System.Drawing.Point(10, 116)
        Me.cboIncidenciaUF.Size = New System.Drawing.Size(60, 24)
        Me.cboIncidenciaUF.Name = "cboIncidenciaUF"
        Me.cboIncidenciaUF.FormattingEnabled = True
        '
        'cboIncidenciaCidade
        '
        Me.cboIncidenciaCidade.Location = New System.Drawing.Point(78, 116)
        Me.cboIncidenciaCidade.Size = New System.Drawing.Size(260, 24)
        Me.cboIncidenciaCidade.Name = "cboIncidenciaCidade"
        Me.cboIncidenciaCidade.FormattingEnabled = True
        '
        'txtIncidencia
        '
        Me.txtIncidencia.Location = New System.Drawing.Point(346, 116)
        Me.txtIncidencia.Size = New System.Drawing.Size(80, 22)
        Me.txtIncidencia.Name = "txtIncidencia"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(434, 100)
        Me.Label22.Size = New System.Drawing.Size(200, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Município da prestação (UF, cidade, IBGE)"
        Me.Label22.AutoSize = True
        '
        'cboPrestacaoUF
        '
        Me.cboPrestacaoUF.Location = New System.Drawing.Point(434, 116)
        Me.cboPrestacaoUF.Size = New System.Drawing.Size(60, 24)
        Me.cboPrestacaoUF.Name = "cboPrestacaoUF"
        Me.cboPrestacaoUF.FormattingEnabled = True
        '
        'cboPrestacaoCidade
        '
        Me.cboPrestacaoCidade.Location = New System.Drawing.Point(502, 116)
        Me.cboPrestacaoCidade.Size = New System.Drawing.Size(260, 24)
        Me.cboPrestacaoCidade.Name = "cboPrestacaoCidade"
        Me.cboPrestacaoCidade.FormattingEnabled = True
        '
        'txtPrestacao
        '
        Me.txtPrestacao.Location = New System.Drawing.Point(770, 116)
        Me.txtPrestacao.Size = New System.Drawing.Size(80, 22)
        Me.txtPrestacao.Name = "txtPrestacao"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.cboCNAE)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.cboServico)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.grdServicos)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 164)
        Me.GroupBox3.Size = New System.Drawing.Size(964, 330)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Text = "Serviço"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 12)
        Me.Label10.Size = New System.Drawing.Size(200, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "CNAE"
        Me.Label10.AutoSize = True
        '
        'cboCNAE
        '
        Me.cboCNAE.Location = New System.Drawing.Point(10, 28)
        Me.cboCNAE.Size = New System.Drawing.Size(464, 24)
        Me.cboCNAE.Name = "cboCNAE"
        Me.cboCNAE.FormattingEnabled = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(482, 12)
        Me.Label11.Size = New System.Drawing.Size(200, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Serviço (item da lista)"
        Me.Label11.AutoSize = True
        '
        'cboServico
        '
        Me.cboServico.Location = New System.Drawing.Point(482, 28)
        Me.cboServico.Size = New System.Drawing.Size(464, 24)
        Me.cboServico.Name = "cboServico"
        Me.cboServico.FormattingEnabled = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 58)
        Me.Label17.Size = New System.Drawing.Size(200, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Discriminação dos serviços"
        Me.Label17.AutoSize = True
        '
        'grdServicos
        '
        Me.grdServicos.MainView = Me.grdViewServicos
        Me.grdServicos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.grdViewServicos})
        Me.grdServicos.Location = New System.Drawing.Point(10, 76)
        Me.grdServicos.Size = New System.Drawing.Size(944, 244)
        Me.grdServicos.Name = "grdServicos"
        '
        'grdViewServicos
        '
        Me.grdViewServicos.GridControl = Me.grdServicos
        Me.grdViewServicos.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ID, Me.Discriminacao, Me.ValorUnitario, Me.Quantidade, Me.ValorTotal})
        Me.grdViewServicos.Name = "grdViewServicos"
        '
        'ID
        '
        Me.ID.Name = "ID"
        Me.ID.Caption = "ID"
        Me.ID.FieldName = "ID"
        Me.ID.Visible = True
        Me.ID.VisibleIndex = 0
        Me.ID.Width = 50
        '
        'Discriminacao
        '
        Me.Discriminacao.Name = "Discriminacao"
        Me.Discriminacao.Caption = "Discriminação"
        Me.Discriminacao.FieldName = "Discriminacao"
        Me.Discriminacao.Visible = True
        Me.Discriminacao.VisibleIndex = 1
        Me.Discriminacao.Width = 520
        '
        'ValorUnitario
        '
        Me.ValorUnitario.Name = "ValorUnitario"
        Me.ValorUnitario.Caption = "Valor unitário"
        Me.ValorUnitario.FieldName = "ValorUnitario"
        Me.ValorUnitario.Visible = True
        Me.ValorUnitario.VisibleIndex = 2
        Me.ValorUnitario.Width = 120
        '
        'Quantidade
        '
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.Caption = "Quantidade"
        Me.Quantidade.FieldName = "Quantidade"
        Me.Quantidade.Visible = True
        Me.Quantidade.VisibleIndex = 3
        Me.Quantidade.Width = 90
        '
        'ValorTotal
        '
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.Caption = "Valor total"
        Me.ValorTotal.FieldName = "ValorTotal"
        Me.ValorTotal.Visible = True
        Me.ValorTotal.VisibleIndex = 4
        Me.ValorTotal.Width = 120
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.txtBasePIS)
        Me.GroupBox2.Controls.Add(Me.txtAliquotaPIS)
        Me.GroupBox2.Controls.Add(Me.txtValorPIS)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.txtBaseCOFINS)
        Me.GroupBox2.Controls.Add(Me.txtAliquotaCOFINS)
        Me.GroupBox2.Controls.Add(Me.txtValorCOFINS)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.txtBaseINSS)
        Me.GroupBox2.Controls.Add(Me.txtAliquotaINSS)
        Me.GroupBox2.Controls.Add(Me.txtValorINSS)
        Me.GroupBox2.Controls.Add(Me.Label61)
        Me.GroupBox2.Controls.Add(Me.txtBaseIR)
        Me.GroupBox2.Controls.Add(Me.txtAliquotaIR)
        Me.GroupBox2.Controls.Add(Me.txtValorIR)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.txtBaseCSLL)
        Me.GroupBox2.Controls.Add(Me.txtAliquotaCSLL)
        Me.GroupBox2.Controls.Add(Me.txtValorCSLL)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.txtOutrasRetencoes)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.txtDescontoCondicionado)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.txtDescontoIncondicionado)
        Me.GroupBox2.Controls.Add(Me.Label44)
        Me.GroupBox2.Controls.Add(Me.txtValorDeducoes)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(486, 420)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Text = "Retenções federais e deduções"
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(140, 22)
        Me.Label34.Size = New System.Drawing.Size(200, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Text = "Base de cálculo"
        Me.Label34.AutoSize = True
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(260, 22)
        Me.Label35.Size = New System.Drawing.Size(200, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Text = "Alíquota (%)"
        Me.Label35.AutoSize = True
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(370, 22)
        Me.Label36.Size = New System.Drawing.Size(200, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Text = "Valor"
        Me.Label36.AutoSize = True
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(10, 45)
        Me.Label37.Size = New System.Drawing.Size(200, 16)
        Me.Label37.Name = "Label37"
        Me.Label37.Text = "PIS"
        Me.Label37.AutoSize = True
        '
        'txtBasePIS
        '
        Me.txtBasePIS.Location = New System.Drawing.Point(140, 42)
        Me.txtBasePIS.Size = New System.Drawing.Size(110, 22)
        Me.txtBasePIS.Name = "txtBasePIS"
        Me.txtBasePIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaPIS
        '
        Me.txtAliquotaPIS.Location = New System.Drawing.Point(260, 42)
        Me.txtAliquotaPIS.Size = New System.Drawing.Size(100, 22)
        Me.txtAliquotaPIS.Name = "txtAliquotaPIS"
        Me.txtAliquotaPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorPIS
        '
        Me.txtValorPIS.Location = New System.Drawing.Point(370, 42)
        Me.txtValorPIS.Size = New System.Drawing.Size(100, 22)
        Me.txtValorPIS.Name = "txtValorPIS"
        Me.txtValorPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(10, 77)
        Me.Label38.Size = New System.Drawing.Size(200, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Text = "COFINS"
        Me.Label38.AutoSize = True
        '
        'txtBaseCOFINS
        '
        Me.txtBaseCOFINS.Location = New System.Drawing.Point(140, 74)
        Me.txtBaseCOFINS.Size = New System.Drawing.Size(110, 22)
        Me.txtBaseCOFINS.Name = "txtBaseCOFINS"
        Me.txtBaseCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaCOFINS
        '
        Me.txtAliquotaCOFINS.Location = New System.Drawing.Point(260, 74)
        Me.txtAliquotaCOFINS.Size = New System.Drawing.Size(100, 22)
        Me.txtAliquotaCOFINS.Name = "txtAliquotaCOFINS"
        Me.txtAliquotaCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorCOFINS
        '
        Me.txtValorCOFINS.Location = New System.Drawing.Point(370, 74)
        Me.txtValorCOFINS.Size = New System.Drawing.Size(100, 22)
        Me.txtValorCOFINS.Name = "txtValorCOFINS"
        Me.txtValorCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(10, 109)
        Me.Label39.Size = New System.Drawing.Size(200, 16)
        Me.Label39.Name = "Label39"
        Me.Label39.Text = "INSS"
        Me.Label39.AutoSize = True
        '
        'txtBaseINSS
        '
        Me.txtBaseINSS.Location = New System.Drawing.Point(140, 106)
        Me.txtBaseINSS.Size = New System.Drawing.Size(110, 22)
        Me.txtBaseINSS.Name = "txtBaseINSS"
        Me.txtBaseINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaINSS
        '
        Me.txtAliquotaINSS.Location = New System.Drawing.Point(260, 106)
        Me.txtAliquotaINSS.Size = New System.Drawing.Size(100, 22)
        Me.txtAliquotaINSS.Name = "txtAliquotaINSS"
        Me.txtAliquotaINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorINSS
        '
        Me.txtValorINSS.Location = New System.Drawing.Point(370, 106)
        Me.txtValorINSS.Size = New System.Drawing.Size(100, 22)
        Me.txtValorINSS.Name = "txtValorINSS"
        Me.txtValorINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(10, 141)
        Me.Label61.Size = New System.Drawing.Size(200, 16)
        Me.Label61.Name = "Label61"
        Me.Label61.Text = "IR"
        Me.Label61.AutoSize = True
        '
        'txtBaseIR
        '
        Me.txtBaseIR.Location = New System.Drawing.Point(140, 138)
        Me.txtBaseIR.Size = New System.Drawing.Size(110, 22)
        Me.txtBaseIR.Name = "txtBaseIR"
        Me.txtBaseIR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaIR
        '
        Me.txtAliquotaIR.Location = New System.Drawing.Point(260, 138)
        Me.txtAliquotaIR.Size = New System.Drawing.Size(100, 22)
        Me.txtAliquotaIR.Name = "txtAliquotaIR"
        Me.txtAliquotaIR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorIR
        '
        Me.txtValorIR.Location = New System.Drawing.Point(370, 138)
        Me.txtValorIR.Size = New System.Drawing.Size(100, 22)
        Me.txtValorIR.Name = "txtValorIR"
        Me.txtValorIR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 173)
        Me.Label40.Size = New System.Drawing.Size(200, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Text = "CSLL"
        Me.Label40.AutoSize = True
        '
        'txtBaseCSLL
        '
        Me.txtBaseCSLL.Location = New System.Drawing.Point(140, 170)
        Me.txtBaseCSLL.Size = New System.Drawing.Size(110, 22)
        Me.txtBaseCSLL.Name = "txtBaseCSLL"
        Me.txtBaseCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAliquotaCSLL
        '
        Me.txtAliquotaCSLL.Location = New System.Drawing.Point(260, 170)
        Me.txtAliquotaCSLL.Size = New System.Drawing.Size(100, 22)
        Me.txtAliquotaCSLL.Name = "txtAliquotaCSLL"
        Me.txtAliquotaCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorCSLL
        '
        Me.txtValorCSLL.Location = New System.Drawing.Point(370, 170)
        Me.txtValorCSLL.Size = New System.Drawing.Size(100, 22)
        Me.txtValorCSLL.Name = "txtValorCSLL"
        Me.txtValorCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(10, 215)
        Me.Label41.Size = New System.Drawing.Size(200, 16)
        Me.Label41.Name = "Label41"
        Me.Label41.Text = "Outras retenções"
        Me.Label41.AutoSize = True
        '
        'txtOutrasRetencoes
        '
        Me.txtOutrasRetencoes.Location = New System.Drawing.Point(260, 212)
        Me.txtOutrasRetencoes.Size = New System.Drawing.Size(110, 22)
        Me.txtOutrasRetencoes.Name = "txtOutrasRetencoes"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(10, 247)
        Me.Label42.Size = New System.Drawing.Size(200, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Text = "Desconto condicionado"
        Me.Label42.AutoSize = True
        '
        'txtDescontoCondicionado
        '
        Me.txtDescontoCondicionado.Location = New System.Drawing.Point(260, 244)
        Me.txtDescontoCondicionado.Size = New System.Drawing.Size(110, 22)
        Me.txtDescontoCondicionado.Name = "txtDescontoCondicionado"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(10, 279)
        Me.Label43.Size = New System.Drawing.Size(200, 16)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Desconto incondicionado"
        Me.Label43.AutoSize = True
        '
        'txtDescontoIncondicionado
        '
        Me.txtDescontoIncondicionado.Location = New System.Drawing.Point(260, 276)
        Me.txtDescontoIncondicionado.Size = New System.Drawing.Size(110, 22)
        Me.txtDescontoIncondicionado.Name = "txtDescontoIncondicionado"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(10, 311)
        Me.Label44.Size = New System.Drawing.Size(200, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "Valor das deduções"
        Me.Label44.AutoSize = True
        '
        'txtValorDeducoes
        '
        Me.txtValorDeducoes.Location = New System.Drawing.Point(260, 308)
        Me.txtValorDeducoes.Size = New System.Drawing.Size(110, 22)
        Me.txtValorDeducoes.Name = "txtValorDeducoes"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label45)
        Me.GroupBox6.Controls.Add(Me.txtValorServicos)
        Me.GroupBox6.Controls.Add(Me.Label47)
        Me.GroupBox6.Controls.Add(Me.txtBaseCalculo)
        Me.GroupBox6.Controls.Add(Me.Label48)
        Me.GroupBox6.Controls.Add(Me.txtAliquota)
        Me.GroupBox6.Controls.Add(Me.Label49)
        Me.GroupBox6.Controls.Add(Me.txtValorISS)
        Me.GroupBox6.Controls.Add(Me.Label46)
        Me.GroupBox6.Controls.Add(Me.cboRetido)
        Me.GroupBox6.Controls.Add(Me.Label50)
        Me.GroupBox6.Controls.Add(Me.txtValorISSRetido)
        Me.GroupBox6.Controls.Add(Me.Label51)
        Me.GroupBox6.Controls.Add(Me.txtValorRecolher)
        Me.GroupBox6.Controls.Add(Me.Label52)
        Me.GroupBox6.Controls.Add(Me.txtValorTributos)
        Me.GroupBox6.Controls.Add(Me.Label53)
        Me.GroupBox6.Controls.Add(Me.txtValorLiquido)
        Me.GroupBox6.Location = New System.Drawing.Point(498, 4)
        Me.GroupBox6.Size = New System.Drawing.Size(472, 420)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Text = "ISS e totais"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(10, 31)
        Me.Label45.Size = New System.Drawing.Size(200, 16)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Valor dos serviços"
        Me.Label45.AutoSize = True
        '
        'txtValorServicos
        '
        Me.txtValorServicos.Location = New System.Drawing.Point(200, 28)
        Me.txtValorServicos.Size = New System.Drawing.Size(140, 22)
        Me.txtValorServicos.Name = "txtValorServicos"
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 65)
        Me.Label47.Size = New System.Drawing.Size(200, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Text = "Base de cálculo"
        Me.Label47.AutoSize = True
        '
        'txtBaseCalculo
        '
        Me.txtBaseCalculo.Location = New System.Drawing.Point(200, 62)
        Me.txtBaseCalculo.Size = New System.Drawing.Size(140, 22)
        Me.txtBaseCalculo.Name = "txtBaseCalculo"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(10, 99)
        Me.Label48.Size = New System.Drawing.Size(200, 16)
        Me.Label48.Name = "Label48"
        Me.Label48.Text = "Alíquota do ISS (%)"
        Me.Label48.AutoSize = True
        '
        'txtAliquota
        '
        Me.txtAliquota.Location = New System.Drawing.Point(200, 96)
        Me.txtAliquota.Size = New System.Drawing.Size(140, 22)
        Me.txtAliquota.Name = "txtAliquota"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 133)
        Me.Label49.Size = New System.Drawing.Size(200, 16)
        Me.Label49.Name = "Label49"
        Me.Label49.Text = "Valor do ISS"
        Me.Label49.AutoSize = True
        '
        'txtValorISS
        '
        Me.txtValorISS.Location = New System.Drawing.Point(200, 130)
        Me.txtValorISS.Size = New System.Drawing.Size(140, 22)
        Me.txtValorISS.Name = "txtValorISS"
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(10, 167)
        Me.Label46.Size = New System.Drawing.Size(200, 16)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "ISS retido"
        Me.Label46.AutoSize = True
        '
        'cboRetido
        '
        Me.cboRetido.Location = New System.Drawing.Point(200, 164)
        Me.cboRetido.Size = New System.Drawing.Size(140, 22)
        Me.cboRetido.Name = "cboRetido"
        Me.cboRetido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(10, 201)
        Me.Label50.Size = New System.Drawing.Size(200, 16)
        Me.Label50.Name = "Label50"
        Me.Label50.Text = "Valor do ISS retido"
        Me.Label50.AutoSize = True
        '
        'txtValorISSRetido
        '
        Me.txtValorISSRetido.Location = New System.Drawing.Point(200, 198)
        Me.txtValorISSRetido.Size = New System.Drawing.Size(140, 22)
        Me.txtValorISSRetido.Name = "txtValorISSRetido"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(10, 235)
        Me.Label51.Size = New System.Drawing.Size(200, 16)
        Me.Label51.Name = "Label51"
        Me.Label51.Text = "Valor a recolher"
        Me.Label51.AutoSize = True
        '
        'txtValorRecolher
        '
        Me.txtValorRecolher.Location = New System.Drawing.Point(200, 232)
        Me.txtValorRecolher.Size = New System.Drawing.Size(140, 22)
        Me.txtValorRecolher.Name = "txtValorRecolher"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(10, 269)
        Me.Label52.Size = New System.Drawing.Size(200, 16)
        Me.Label52.Name = "Label52"
        Me.Label52.Text = "Total de tributos"
        Me.Label52.AutoSize = True
        '
        'txtValorTributos
        '
        Me.txtValorTributos.Location = New System.Drawing.Point(200, 266)
        Me.txtValorTributos.Size = New System.Drawing.Size(140, 22)
        Me.txtValorTributos.Name = "txtValorTributos"
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(10, 303)
        Me.Label53.Size = New System.Drawing.Size(200, 16)
        Me.Label53.Name = "Label53"
        Me.Label53.Text = "Valor líquido"
        Me.Label53.AutoSize = True
        '
        'txtValorLiquido
        '
        Me.txtValorLiquido.Location = New System.Drawing.Point(200, 300)
        Me.txtValorLiquido.Size = New System.Drawing.Size(140, 22)
        Me.txtValorLiquido.Name = "txtValorLiquido"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label58)
        Me.GroupBox7.Controls.Add(Me.txtCodigoObra)
        Me.GroupBox7.Controls.Add(Me.Label59)
        Me.GroupBox7.Controls.Add(Me.txtArt)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 4)
        Me.GroupBox7.Size = New System.Drawing.Size(964, 70)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Text = "Construção civil"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(10, 14)
        Me.Label58.Size = New System.Drawing.Size(200, 16)
        Me.Label58.Name = "Label58"
        Me.Label58.Text = "Código da obra"
        Me.Label58.AutoSize = True
        '
        'txtCodigoObra
        '
        Me.txtCodigoObra.Location = New System.Drawing.Point(10, 30)
        Me.txtCodigoObra.Size = New System.Drawing.Size(200, 22)
        Me.txtCodigoObra.Name = "txtCodigoObra"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(218, 14)
        Me.Label59.Size = New System.Drawing.Size(200, 16)
        Me.Label59.Name = "Label59"
        Me.Label59.Text = "ART"
        Me.Label59.AutoSize = True
        '
        'txtArt
        '
        Me.txtArt.Location = New System.Drawing.Point(218, 30)
        Me.txtArt.Size = New System.Drawing.Size(200, 22)
        Me.txtArt.Name = "txtArt"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label60)
        Me.GroupBox8.Controls.Add(Me.txtInformacoesAdicionais)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 80)
        Me.GroupBox8.Size = New System.Drawing.Size(964, 200)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Text = "Informações adicionais"
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(10, 20)
        Me.Label60.Size = New System.Drawing.Size(200, 16)
        Me.Label60.Name = "Label60"
        Me.Label60.Text = "Outras informações"
        Me.Label60.AutoSize = True
        '
        'txtInformacoesAdicionais
        '
        Me.txtInformacoesAdicionais.Location = New System.Drawing.Point(10, 38)
        Me.txtInformacoesAdicionais.Size = New System.Drawing.Size(944, 150)
        Me.txtInformacoesAdicionais.Name = "txtInformacoesAdicionais"
        Me.txtInformacoesAdicionais.Multiline = True
        Me.txtInformacoesAdicionais.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label117)
        Me.Panel2.Controls.Add(Me.lblTipoUsuario)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Size = New System.Drawing.Size(718, 30)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.BackColor = System.Drawing.Color.SteelBlue
        '
        'Label117
        '
        Me.Label117.Location = New System.Drawing.Point(8, 7)
        Me.Label117.Size = New System.Drawing.Size(200, 16)
        Me.Label117.Name = "Label117"
        Me.Label117.Text = "Dados cadastrais:"
        Me.Label117.AutoSize = True
        '
        'lblTipoUsuario
        '
        Me.lblTipoUsuario.Location = New System.Drawing.Point(130, 7)
        Me.lblTipoUsuario.Size = New System.Drawing.Size(200, 16)
        Me.lblTipoUsuario.Name = "lblTipoUsuario"
        Me.lblTipoUsuario.Text = ""
        '
        'Label115
        '
        Me.Label115.Location = New System.Drawing.Point(130, 38)
        Me.Label115.Size = New System.Drawing.Size(200, 16)
        Me.Label115.Name = "Label115"
        Me.Label115.Text = "Na nota"
        Me.Label115.AutoSize = True
        '
        'Label116
        '
        Me.Label116.Location = New System.Drawing.Point(420, 38)
        Me.Label116.Size = New System.Drawing.Size(200, 16)
        Me.Label116.Name = "Label116"
        Me.Label116.Text = "No cadastro"
        Me.Label116.AutoSize = True
        '
        'lblNomeFantasiaTitulo
        '
        Me.lblNomeFantasiaTitulo.Location = New System.Drawing.Point(10, 60)
        Me.lblNomeFantasiaTitulo.Size = New System.Drawing.Size(110, 16)
        Me.lblNomeFantasiaTitulo.Name = "lblNomeFantasiaTitulo"
        Me.lblNomeFantasiaTitulo.Text = "Nome fantasia"
        '
        'lblNomeFantasia
        '
        Me.lblNomeFantasia.Location = New System.Drawing.Point(130, 60)
        Me.lblNomeFantasia.Size = New System.Drawing.Size(280, 16)
        Me.lblNomeFantasia.Name = "lblNomeFantasia"
        Me.lblNomeFantasia.Text = ""
        '
        'lblCadNomeFantasiaTitulo
        '
        Me.lblCadNomeFantasiaTitulo.Location = New System.Drawing.Point(420, 46)
        Me.lblCadNomeFantasiaTitulo.Size = New System.Drawing.Size(110, 14)
        Me.lblCadNomeFantasiaTitulo.Name = "lblCadNomeFantasiaTitulo"
        Me.lblCadNomeFantasiaTitulo.Text = "Nome fantasia"
        '
        'lblCadNomeFantasia
        '
        Me.lblCadNomeFantasia.Location = New System.Drawing.Point(420, 60)
        Me.lblCadNomeFantasia.Size = New System.Drawing.Size(290, 16)
        Me.lblCadNomeFantasia.Name = "lblCadNomeFantasia"
        Me.lblCadNomeFantasia.Text = ""
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(10, 84)
        Me.Label70.Size = New System.Drawing.Size(110, 16)
        Me.Label70.Name = "Label70"
        Me.Label70.Text = "Razão social"
        '
        'lblNfseRazaoSocial
        '
        Me.lblNfseRazaoSocial.Location = New System.Drawing.Point(130, 84)
        Me.lblNfseRazaoSocial.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseRazaoSocial.Name = "lblNfseRazaoSocial"
        Me.lblNfseRazaoSocial.Text = ""
        '
        'lblCadRazaoSocial
        '
        Me.lblCadRazaoSocial.Location = New System.Drawing.Point(420, 84)
        Me.lblCadRazaoSocial.Size = New System.Drawing.Size(290, 16)
        Me.lblCadRazaoSocial.Name = "lblCadRazaoSocial"
        Me.lblCadRazaoSocial.Text = ""
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(10, 110)
        Me.Label71.Size = New System.Drawing.Size(110, 16)
        Me.Label71.Name = "Label71"
        Me.Label71.Text = "CPF/CNPJ"
        '
        'lblNfseCpfCnpj
        '
        Me.lblNfseCpfCnpj.Location = New System.Drawing.Point(130, 110)
        Me.lblNfseCpfCnpj.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseCpfCnpj.Name = "lblNfseCpfCnpj"
        Me.lblNfseCpfCnpj.Text = ""
        '
        'lblCadCpfCnpj
        '
        Me.lblCadCpfCnpj.Location = New System.Drawing.Point(420, 110)
        Me.lblCadCpfCnpj.Size = New System.Drawing.Size(290, 16)
        Me.lblCadCpfCnpj.Name = "lblCadCpfCnpj"
        Me.lblCadCpfCnpj.Text = ""
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(10, 136)
        Me.Label72.Size = New System.Drawing.Size(110, 16)
        Me.Label72.Name = "Label72"
        Me.Label72.Text = "Insc. municipal"
        '
        'lblNfseInscMunicipal
        '
        Me.lblNfseInscMunicipal.Location = New System.Drawing.Point(130, 136)
        Me.lblNfseInscMunicipal.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseInscMunicipal.Name = "lblNfseInscMunicipal"
        Me.lblNfseInscMunicipal.Text = ""
        '
        'lblCadInscMunicipal
        '
        Me.lblCadInscMunicipal.Location = New System.Drawing.Point(420, 136)
        Me.lblCadInscMunicipal.Size = New System.Drawing.Size(290, 16)
        Me.lblCadInscMunicipal.Name = "lblCadInscMunicipal"
        Me.lblCadInscMunicipal.Text = ""
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(10, 162)
        Me.Label73.Size = New System.Drawing.Size(110, 16)
        Me.Label73.Name = "Label73"
        Me.Label73.Text = "Insc. estadual"
        '
        'lblNfseInscEstadual
        '
        Me.lblNfseInscEstadual.Location = New System.Drawing.Point(130, 162)
        Me.lblNfseInscEstadual.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseInscEstadual.Name = "lblNfseInscEstadual"
        Me.lblNfseInscEstadual.Text = ""
        '
        'lblCadInscEstadual
        '
        Me.lblCadInscEstadual.Location = New System.Drawing.Point(420, 162)
        Me.lblCadInscEstadual.Size = New System.Drawing.Size(290, 16)
        Me.lblCadInscEstadual.Name = "lblCadInscEstadual"
        Me.lblCadInscEstadual.Text = ""
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(10, 188)
        Me.Label74.Size = New System.Drawing.Size(110, 16)
        Me.Label74.Name = "Label74"
        Me.Label74.Text = "Logradouro"
        '
        'lblNfseLogradouro
        '
        Me.lblNfseLogradouro.Location = New System.Drawing.Point(130, 188)
        Me.lblNfseLogradouro.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseLogradouro.Name = "lblNfseLogradouro"
        Me.lblNfseLogradouro.Text = ""
        '
        'lblCadLogradouro
        '
        Me.lblCadLogradouro.Location = New System.Drawing.Point(420, 188)
        Me.lblCadLogradouro.Size = New System.Drawing.Size(290, 16)
        Me.lblCadLogradouro.Name = "lblCadLogradouro"
        Me.lblCadLogradouro.Text = ""
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(10, 214)
        Me.Label75.Size = New System.Drawing.Size(110, 16)
        Me.Label75.Name = "Label75"
        Me.Label75.Text = "Complemento"
        '
        'lblNfseComplemento
        '
        Me.lblNfseComplemento.Location = New System.Drawing.Point(130, 214)
        Me.lblNfseComplemento.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseComplemento.Name = "lblNfseComplemento"
        Me.lblNfseComplemento.Text = ""
        '
        'lblCadComplemento
        '
        Me.lblCadComplemento.Location = New System.Drawing.Point(420, 214)
        Me.lblCadComplemento.Size = New System.Drawing.Size(290, 16)
        Me.lblCadComplemento.Name = "lblCadComplemento"
        Me.lblCadComplemento.Text = ""
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(10, 240)
        Me.Label76.Size = New System.Drawing.Size(110, 16)
        Me.Label76.Name = "Label76"
        Me.Label76.Text = "Bairro"
        '
        'lblNfseBairro
        '
        Me.lblNfseBairro.Location = New System.Drawing.Point(130, 240)
        Me.lblNfseBairro.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseBairro.Name = "lblNfseBairro"
        Me.lblNfseBairro.Text = ""
        '
        'lblCadBairro
        '
        Me.lblCadBairro.Location = New System.Drawing.Point(420, 240)
        Me.lblCadBairro.Size = New System.Drawing.Size(290, 16)
        Me.lblCadBairro.Name = "lblCadBairro"
        Me.lblCadBairro.Text = ""
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(10, 266)
        Me.Label78.Size = New System.Drawing.Size(110, 16)
        Me.Label78.Name = "Label78"
        Me.Label78.Text = "Cidade"
        '
        'lblNfseCidade
        '
        Me.lblNfseCidade.Location = New System.Drawing.Point(130, 266)
        Me.lblNfseCidade.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseCidade.Name = "lblNfseCidade"
        Me.lblNfseCidade.Text = ""
        '
        'lblCadCidade
        '
        Me.lblCadCidade.Location = New System.Drawing.Point(420, 266)
        Me.lblCadCidade.Size = New System.Drawing.Size(290, 16)
        Me.lblCadCidade.Name = "lblCadCidade"
        Me.lblCadCidade.Text = ""
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(10, 292)
        Me.Label79.Size = New System.Drawing.Size(110, 16)
        Me.Label79.Name = "Label79"
        Me.Label79.Text = "CEP"
        '
        'lblNfseCep
        '
        Me.lblNfseCep.Location = New System.Drawing.Point(130, 292)
        Me.lblNfseCep.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseCep.Name = "lblNfseCep"
        Me.lblNfseCep.Text = ""
        '
        'lblCadCep
        '
        Me.lblCadCep.Location = New System.Drawing.Point(420, 292)
        Me.lblCadCep.Size = New System.Drawing.Size(290, 16)
        Me.lblCadCep.Name = "lblCadCep"
        Me.lblCadCep.Text = ""
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(10, 318)
        Me.Label80.Size = New System.Drawing.Size(110, 16)
        Me.Label80.Name = "Label80"
        Me.Label80.Text = "Telefone"
        '
        'lblNfseTelefone
        '
        Me.lblNfseTelefone.Location = New System.Drawing.Point(130, 318)
        Me.lblNfseTelefone.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseTelefone.Name = "lblNfseTelefone"
        Me.lblNfseTelefone.Text = ""
        '
        'lblCadTelefone
        '
        Me.lblCadTelefone.Location = New System.Drawing.Point(420, 318)
        Me.lblCadTelefone.Size = New System.Drawing.Size(290, 16)
        Me.lblCadTelefone.Name = "lblCadTelefone"
        Me.lblCadTelefone.Text = ""
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(10, 344)
        Me.Label82.Size = New System.Drawing.Size(110, 16)
        Me.Label82.Name = "Label82"
        Me.Label82.Text = "E-mail"
        '
        'lblNfseEmail
        '
        Me.lblNfseEmail.Location = New System.Drawing.Point(130, 344)
        Me.lblNfseEmail.Size = New System.Drawing.Size(280, 16)
        Me.lblNfseEmail.Name = "lblNfseEmail"
        Me.lblNfseEmail.Text = ""
        '
        'lblCadEmail
        '
        Me.lblCadEmail.Location = New System.Drawing.Point(420, 344)
        Me.lblCadEmail.Size = New System.Drawing.Size(290, 16)
        Me.lblCadEmail.Name = "lblCadEmail"
        Me.lblCadEmail.Text = ""
        '
        'lblCidadeCod
        '
        Me.lblCidadeCod.Location = New System.Drawing.Point(0, 0)
        Me.lblCidadeCod.Size = New System.Drawing.Size(10, 10)
        Me.lblCidadeCod.Name = "lblCidadeCod"
        Me.lblCidadeCod.Visible = False
        '
        'lblCidadeIbge
        '
        Me.lblCidadeIbge.Location = New System.Drawing.Point(0, 0)
        Me.lblCidadeIbge.Size = New System.Drawing.Size(10, 10)
        Me.lblCidadeIbge.Name = "lblCidadeIbge"
        Me.lblCidadeIbge.Visible = False
        '
        'txtTipoAtualizacao
        '
        Me.txtTipoAtualizacao.Location = New System.Drawing.Point(0, 0)
        Me.txtTipoAtualizacao.Size = New System.Drawing.Size(10, 10)
        Me.txtTipoAtualizacao.Name = "txtTipoAtualizacao"
        Me.txtTipoAtualizacao.Visible = False
        '
        'btnAtualizarDadosCadastrais
        '
        Me.btnAtualizarDadosCadastrais.Location = New System.Drawing.Point(420, 378)
        Me.btnAtualizarDadosCadastrais.Size = New System.Drawing.Size(200, 30)
        Me.btnAtualizarDadosCadastrais.Name = "btnAtualizarDadosCadastrais"
        Me.btnAtualizarDadosCadastrais.Text = "Trazer dados do cadastro"
        Me.btnAtualizarDadosCadastrais.UseVisualStyleBackColor = True
        '
        'btnFecharDadosCadastrais
        '
        Me.btnFecharDadosCadastrais.Location = New System.Drawing.Point(626, 378)
        Me.btnFecharDadosCadastrais.Size = New System.Drawing.Size(80, 30)
        Me.btnFecharDadosCadastrais.Name = "btnFecharDadosCadastrais"
        Me.btnFecharDadosCadastrais.Text = "Fechar"
        Me.btnFecharDadosCadastrais.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label145)
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Size = New System.Drawing.Size(638, 30)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.BackColor = System.Drawing.Color.SteelBlue
        '
        'Label145
        '
        Me.Label145.Location = New System.Drawing.Point(8, 7)
        Me.Label145.Size = New System.Drawing.Size(200, 16)
        Me.Label145.Name = "Label145"
        Me.Label145.Text = "Dados fiscais do prestador"
        Me.Label145.AutoSize = True
        '
        'Label135
        '
        Me.Label135.Location = New System.Drawing.Point(130, 38)
        Me.Label135.Size = New System.Drawing.Size(200, 16)
        Me.Label135.Name = "Label135"
        Me.Label135.Text = "Na nota"
        Me.Label135.AutoSize = True
        '
        'Label144
        '
        Me.Label144.Location = New System.Drawing.Point(390, 38)
        Me.Label144.Size = New System.Drawing.Size(200, 16)
        Me.Label144.Name = "Label144"
        Me.Label144.Text = "No cadastro"
        Me.Label144.AutoSize = True
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(10, 62)
        Me.Label85.Size = New System.Drawing.Size(110, 16)
        Me.Label85.Name = "Label85"
        Me.Label85.Text = "Exigibilidade"
        '
        'lblNfseExigibilidade
        '
        Me.lblNfseExigibilidade.Location = New System.Drawing.Point(130, 62)
        Me.lblNfseExigibilidade.Size = New System.Drawing.Size(250, 16)
        Me.lblNfseExigibilidade.Name = "lblNfseExigibilidade"
        Me.lblNfseExigibilidade.Text = ""
        '
        'lblCadExigibilidade
        '
        Me.lblCadExigibilidade.Location = New System.Drawing.Point(390, 62)
        Me.lblCadExigibilidade.Size = New System.Drawing.Size(240, 16)
        Me.lblCadExigibilidade.Name = "lblCadExigibilidade"
        Me.lblCadExigibilidade.Text = ""
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(10, 90)
        Me.Label86.Size = New System.Drawing.Size(110, 16)
        Me.Label86.Name = "Label86"
        Me.Label86.Text = "Regime"
        '
        'lblNfseRegime
        '
        Me.lblNfseRegime.Location = New System.Drawing.Point(130, 90)
        Me.lblNfseRegime.Size = New System.Drawing.Size(250, 16)
        Me.lblNfseRegime.Name = "lblNfseRegime"
        Me.lblNfseRegime.Text = ""
        '
        'lblCadRegime
        '
        Me.lblCadRegime.Location = New System.Drawing.Point(390, 90)
        Me.lblCadRegime.Size = New System.Drawing.Size(240, 16)
        Me.lblCadRegime.Name = "lblCadRegime"
        Me.lblCadRegime.Text = ""
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(10, 118)
        Me.Label87.Size = New System.Drawing.Size(110, 16)
        Me.Label87.Name = "Label87"
        Me.Label87.Text = "Optante Simples"
        '
        'lblNfseOptanteSimples
        '
        Me.lblNfseOptanteSimples.Location = New System.Drawing.Point(130, 118)
        Me.lblNfseOptanteSimples.Size = New System.Drawing.Size(250, 16)
        Me.lblNfseOptanteSimples.Name = "lblNfseOptanteSimples"
        Me.lblNfseOptanteSimples.Text = ""
        '
        'lblCadOptanteSimples
        '
        Me.lblCadOptanteSimples.Location = New System.Drawing.Point(390, 118)
        Me.lblCadOptanteSimples.Size = New System.Drawing.Size(240, 16)
        Me.lblCadOptanteSimples.Name = "lblCadOptanteSimples"
        Me.lblCadOptanteSimples.Text = ""
        '
        'btnAtualizarDadosFiscaisPnl
        '
        Me.btnAtualizarDadosFiscaisPnl.Location = New System.Drawing.Point(390, 156)
        Me.btnAtualizarDadosFiscaisPnl.Size = New System.Drawing.Size(150, 30)
        Me.btnAtualizarDadosFiscaisPnl.Name = "btnAtualizarDadosFiscaisPnl"
        Me.btnAtualizarDadosFiscaisPnl.Text = "Trazer do cadastro"
        Me.btnAtualizarDadosFiscaisPnl.UseVisualStyleBackColor = True
        '
        'btnFecharDadosFiscais
        '
        Me.btnFecharDadosFiscais.Location = New System.Drawing.Point(546, 156)
        Me.btnFecharDadosFiscais.Size = New System.Drawing.Size(80, 30)
        Me.btnFecharDadosFiscais.Name = "btnFecharDadosFiscais"
        Me.btnFecharDadosFiscais.Text = "Fechar"
        Me.btnFecharDadosFiscais.UseVisualStyleBackColor = True
        '
        'FrmNfseAlteracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(990, 592)
        Me.Controls.Add(Me.ToolBotoes)
        Me.Controls.Add(Me.PainelConsulta)
        Me.Controls.Add(Me.PainelAlteracao)
        Me.Name = "FrmNfseAlteracao"
        Me.Text = "NFS-e - Alteração de Notas Emitidas"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.groupNfse.ResumeLayout(False)
        Me.groupNfse.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TcAlteracao.ResumeLayout(False)
        Me.pnlAtualizarDadosFiscais.ResumeLayout(False)
        Me.pnlAtualizarDadosFiscais.PerformLayout()
        Me.pnlAtualizarDadosCadastrais.ResumeLayout(False)
        Me.pnlAtualizarDadosCadastrais.PerformLayout()
        Me.PainelAlteracao.ResumeLayout(False)
        Me.PainelAlteracao.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        Me.PainelConsulta.PerformLayout()
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
