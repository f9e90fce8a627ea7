<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInclusaoDebitoCredito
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInclusaoDebitoCredito))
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
        Me.BtImprimir = New System.Windows.Forms.ToolStripButton()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.PainelConsulta = New System.Windows.Forms.Panel()
        Me.GridConsulta = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dtpPagamento = New System.Windows.Forms.DateTimePicker()
        Me.dtpDtCredito = New System.Windows.Forms.DateTimePicker()
        Me.dtpVencimento = New System.Windows.Forms.DateTimePicker()
        Me.txtDataOperacao = New System.Windows.Forms.TextBox()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.lblObservacao = New System.Windows.Forms.Label()
        Me.txtValorCredito = New System.Windows.Forms.TextBox()
        Me.lblValorCredito = New System.Windows.Forms.Label()
        Me.txtValorPago = New System.Windows.Forms.TextBox()
        Me.lblValorPago = New System.Windows.Forms.Label()
        Me.txtValor = New System.Windows.Forms.TextBox()
        Me.lblValor = New System.Windows.Forms.Label()
        Me.txtDtCredito = New System.Windows.Forms.TextBox()
        Me.lblDtCredito = New System.Windows.Forms.Label()
        Me.txtPagamento = New System.Windows.Forms.TextBox()
        Me.lblPagamento = New System.Windows.Forms.Label()
        Me.txtVencimento = New System.Windows.Forms.TextBox()
        Me.lblVencimento = New System.Windows.Forms.Label()
        Me.txtNossoNumero = New System.Windows.Forms.TextBox()
        Me.lblNossoNumero = New System.Windows.Forms.Label()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.cmbTipo = New System.Windows.Forms.ComboBox()
        Me.lblDataOperacao = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.txtMes = New System.Windows.Forms.TextBox()
        Me.txtCodSubDivida = New System.Windows.Forms.TextBox()
        Me.lblCodSubDivida = New System.Windows.Forms.Label()
        Me.txtCodDivida = New System.Windows.Forms.TextBox()
        Me.lblCodDivida = New System.Windows.Forms.Label()
        Me.txtParcela = New System.Windows.Forms.TextBox()
        Me.lblParcela = New System.Windows.Forms.Label()
        Me.lblMes = New System.Windows.Forms.Label()
        Me.txtAno = New System.Windows.Forms.TextBox()
        Me.lblAno = New System.Windows.Forms.Label()
        Me.txtCadastro = New System.Windows.Forms.TextBox()
        Me.lblCadastro = New System.Windows.Forms.Label()
        Me.lblSistema = New System.Windows.Forms.Label()
        Me.cmbSistema = New System.Windows.Forms.ComboBox()
        Me.cmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.txtContribuinte = New System.Windows.Forms.TextBox()
        Me.lblContribuinte = New System.Windows.Forms.Label()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.ToolBotoes.SuspendLayout()
        Me.Frame.SuspendLayout()
        Me.PainelConsulta.SuspendLayout()
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBotoes
        '
        Me.ToolBotoes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BtNovo, Me.BtAlterar, Me.BtSalvar, Me.BtExcluir, Me.BtCancela, Me.ToolStripSeparator1, Me.BtUltimo, Me.BtProximo, Me.BtAnterior, Me.BtPrimeiro, Me.BtPesquisar, Me.ToolStripSeparator2, Me.BtImprimir})
        Me.ToolBotoes.Location = New System.Drawing.Point(0, 0)
        Me.ToolBotoes.Name = "ToolBotoes"
        Me.ToolBotoes.Size = New System.Drawing.Size(757, 25)
        Me.ToolBotoes.TabIndex = 6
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
        'BtImprimir
        '
        Me.BtImprimir.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BtImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtImprimir.Image = My.Resources.Resources.ico_imprimir4
        Me.BtImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtImprimir.Name = "BtImprimir"
        Me.BtImprimir.Size = New System.Drawing.Size(23, 22)
        Me.BtImprimir.Text = "ToolStripButton1"
        Me.BtImprimir.ToolTipText = "Relatório"
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.PainelConsulta)
        Me.Frame.Controls.Add(Me.dtpPagamento)
        Me.Frame.Controls.Add(Me.dtpDtCredito)
        Me.Frame.Controls.Add(Me.dtpVencimento)
        Me.Frame.Controls.Add(Me.txtDataOperacao)
        Me.Frame.Controls.Add(Me.txtObservacao)
        Me.Frame.Controls.Add(Me.lblObservacao)
        Me.Frame.Controls.Add(Me.txtValorCredito)
        Me.Frame.Controls.Add(Me.lblValorCredito)
        Me.Frame.Controls.Add(Me.txtValorPago)
        Me.Frame.Controls.Add(Me.lblValorPago)
        Me.Frame.Controls.Add(Me.txtValor)
        Me.Frame.Controls.Add(Me.lblValor)
        Me.Frame.Controls.Add(Me.txtDtCredito)
        Me.Frame.Controls.Add(Me.lblDtCredito)
        Me.Frame.Controls.Add(Me.txtPagamento)
        Me.Frame.Controls.Add(Me.lblPagamento)
        Me.Frame.Controls.Add(Me.txtVencimento)
        Me.Frame.Controls.Add(Me.lblVencimento)
        Me.Frame.Controls.Add(Me.txtNossoNumero)
        Me.Frame.Controls.Add(Me.lblNossoNumero)
        Me.Frame.Controls.Add(Me.lblTipo)
        Me.Frame.Controls.Add(Me.cmbTipo)
        Me.Frame.Controls.Add(Me.lblDataOperacao)
        Me.Frame.Controls.Add(Me.txtID)
        Me.Frame.Controls.Add(Me.txtMes)
        Me.Frame.Controls.Add(Me.txtCodSubDivida)
        Me.Frame.Controls.Add(Me.lblCodSubDivida)
        Me.Frame.Controls.Add(Me.txtCodDivida)
        Me.Frame.Controls.Add(Me.lblCodDivida)
        Me.Frame.Controls.Add(Me.txtParcela)
        Me.Frame.Controls.Add(Me.lblParcela)
        Me.Frame.Controls.Add(Me.lblMes)
        Me.Frame.Controls.Add(Me.txtAno)
        Me.Frame.Controls.Add(Me.lblAno)
        Me.Frame.Controls.Add(Me.txtCadastro)
        Me.Frame.Controls.Add(Me.lblCadastro)
        Me.Frame.Controls.Add(Me.lblSistema)
        Me.Frame.Controls.Add(Me.cmbSistema)
        Me.Frame.Controls.Add(Me.cmbContribuinte)
        Me.Frame.Controls.Add(Me.txtContribuinte)
        Me.Frame.Controls.Add(Me.lblContribuinte)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Location = New System.Drawing.Point(7, 28)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(747, 304)
        Me.Frame.TabIndex = 7
        '
        'PainelConsulta
        '
        Me.PainelConsulta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PainelConsulta.Controls.Add(Me.GridConsulta)
        Me.PainelConsulta.Location = New System.Drawing.Point(713, 264)
        Me.PainelConsulta.Name = "PainelConsulta"
        Me.PainelConsulta.Size = New System.Drawing.Size(739, 296)
        Me.PainelConsulta.TabIndex = 13
        Me.PainelConsulta.Visible = False
        '
        'GridConsulta
        '
        Me.GridConsulta.Location = New System.Drawing.Point(9, 9)
        Me.GridConsulta.MainView = Me.GridView1
        Me.GridConsulta.Name = "GridConsulta"
        Me.GridConsulta.Size = New System.Drawing.Size(725, 282)
        Me.GridConsulta.TabIndex = 15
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
        'dtpPagamento
        '
        Me.dtpPagamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpPagamento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPagamento.Location = New System.Drawing.Point(199, 136)
        Me.dtpPagamento.Name = "dtpPagamento"
        Me.dtpPagamento.Size = New System.Drawing.Size(17, 24)
        Me.dtpPagamento.TabIndex = 92
        '
        'dtpDtCredito
        '
        Me.dtpDtCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDtCredito.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDtCredito.Location = New System.Drawing.Point(308, 136)
        Me.dtpDtCredito.Name = "dtpDtCredito"
        Me.dtpDtCredito.Size = New System.Drawing.Size(17, 24)
        Me.dtpDtCredito.TabIndex = 91
        '
        'dtpVencimento
        '
        Me.dtpVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVencimento.Location = New System.Drawing.Point(90, 136)
        Me.dtpVencimento.Name = "dtpVencimento"
        Me.dtpVencimento.Size = New System.Drawing.Size(17, 24)
        Me.dtpVencimento.TabIndex = 90
        '
        'txtDataOperacao
        '
        Me.txtDataOperacao.Enabled = False
        Me.txtDataOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataOperacao.Location = New System.Drawing.Point(8, 26)
        Me.txtDataOperacao.MaxLength = 10
        Me.txtDataOperacao.Name = "txtDataOperacao"
        Me.txtDataOperacao.Size = New System.Drawing.Size(81, 24)
        Me.txtDataOperacao.TabIndex = 0
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(7, 192)
        Me.txtObservacao.MaxLength = 150
        Me.txtObservacao.Multiline = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(731, 104)
        Me.txtObservacao.TabIndex = 18
        '
        'lblObservacao
        '
        Me.lblObservacao.AutoSize = True
        Me.lblObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObservacao.Location = New System.Drawing.Point(5, 173)
        Me.lblObservacao.Name = "lblObservacao"
        Me.lblObservacao.Size = New System.Drawing.Size(83, 16)
        Me.lblObservacao.TabIndex = 88
        Me.lblObservacao.Text = "Observação"
        '
        'txtValorCredito
        '
        Me.txtValorCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorCredito.Location = New System.Drawing.Point(522, 136)
        Me.txtValorCredito.MaxLength = 8
        Me.txtValorCredito.Name = "txtValorCredito"
        Me.txtValorCredito.Size = New System.Drawing.Size(81, 24)
        Me.txtValorCredito.TabIndex = 17
        Me.txtValorCredito.Text = "0,00"
        Me.txtValorCredito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblValorCredito
        '
        Me.lblValorCredito.AutoSize = True
        Me.lblValorCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorCredito.Location = New System.Drawing.Point(521, 117)
        Me.lblValorCredito.Name = "lblValorCredito"
        Me.lblValorCredito.Size = New System.Drawing.Size(86, 16)
        Me.lblValorCredito.TabIndex = 87
        Me.lblValorCredito.Text = "Valor Crédito"
        '
        'txtValorPago
        '
        Me.txtValorPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorPago.Location = New System.Drawing.Point(430, 136)
        Me.txtValorPago.MaxLength = 8
        Me.txtValorPago.Name = "txtValorPago"
        Me.txtValorPago.Size = New System.Drawing.Size(81, 24)
        Me.txtValorPago.TabIndex = 16
        Me.txtValorPago.Text = "0,00"
        Me.txtValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblValorPago
        '
        Me.lblValorPago.AutoSize = True
        Me.lblValorPago.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValorPago.Location = New System.Drawing.Point(429, 117)
        Me.lblValorPago.Name = "lblValorPago"
        Me.lblValorPago.Size = New System.Drawing.Size(76, 16)
        Me.lblValorPago.TabIndex = 85
        Me.lblValorPago.Text = "Valor Pago"
        '
        'txtValor
        '
        Me.txtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.Location = New System.Drawing.Point(338, 136)
        Me.txtValor.MaxLength = 8
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(81, 24)
        Me.txtValor.TabIndex = 15
        Me.txtValor.Text = "0,00"
        Me.txtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblValor
        '
        Me.lblValor.AutoSize = True
        Me.lblValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblValor.Location = New System.Drawing.Point(337, 117)
        Me.lblValor.Name = "lblValor"
        Me.lblValor.Size = New System.Drawing.Size(40, 16)
        Me.lblValor.TabIndex = 83
        Me.lblValor.Text = "Valor"
        '
        'txtDtCredito
        '
        Me.txtDtCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtCredito.Location = New System.Drawing.Point(226, 136)
        Me.txtDtCredito.MaxLength = 10
        Me.txtDtCredito.Name = "txtDtCredito"
        Me.txtDtCredito.Size = New System.Drawing.Size(81, 24)
        Me.txtDtCredito.TabIndex = 14
        '
        'lblDtCredito
        '
        Me.lblDtCredito.AutoSize = True
        Me.lblDtCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtCredito.Location = New System.Drawing.Point(225, 117)
        Me.lblDtCredito.Name = "lblDtCredito"
        Me.lblDtCredito.Size = New System.Drawing.Size(70, 16)
        Me.lblDtCredito.TabIndex = 81
        Me.lblDtCredito.Text = "Dt. Crédito"
        '
        'txtPagamento
        '
        Me.txtPagamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPagamento.Location = New System.Drawing.Point(117, 136)
        Me.txtPagamento.MaxLength = 10
        Me.txtPagamento.Name = "txtPagamento"
        Me.txtPagamento.Size = New System.Drawing.Size(81, 24)
        Me.txtPagamento.TabIndex = 13
        '
        'lblPagamento
        '
        Me.lblPagamento.AutoSize = True
        Me.lblPagamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPagamento.Location = New System.Drawing.Point(116, 117)
        Me.lblPagamento.Name = "lblPagamento"
        Me.lblPagamento.Size = New System.Drawing.Size(78, 16)
        Me.lblPagamento.TabIndex = 79
        Me.lblPagamento.Text = "Pagamento"
        '
        'txtVencimento
        '
        Me.txtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimento.Location = New System.Drawing.Point(8, 136)
        Me.txtVencimento.MaxLength = 10
        Me.txtVencimento.Name = "txtVencimento"
        Me.txtVencimento.Size = New System.Drawing.Size(81, 24)
        Me.txtVencimento.TabIndex = 12
        '
        'lblVencimento
        '
        Me.lblVencimento.AutoSize = True
        Me.lblVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVencimento.Location = New System.Drawing.Point(7, 117)
        Me.lblVencimento.Name = "lblVencimento"
        Me.lblVencimento.Size = New System.Drawing.Size(79, 16)
        Me.lblVencimento.TabIndex = 77
        Me.lblVencimento.Text = "Vencimento"
        '
        'txtNossoNumero
        '
        Me.txtNossoNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNossoNumero.Location = New System.Drawing.Point(617, 80)
        Me.txtNossoNumero.MaxLength = 14
        Me.txtNossoNumero.Name = "txtNossoNumero"
        Me.txtNossoNumero.Size = New System.Drawing.Size(121, 24)
        Me.txtNossoNumero.TabIndex = 11
        '
        'lblNossoNumero
        '
        Me.lblNossoNumero.AutoSize = True
        Me.lblNossoNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNossoNumero.Location = New System.Drawing.Point(616, 61)
        Me.lblNossoNumero.Name = "lblNossoNumero"
        Me.lblNossoNumero.Size = New System.Drawing.Size(99, 16)
        Me.lblNossoNumero.TabIndex = 75
        Me.lblNossoNumero.Text = "Nosso Número"
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipo.Location = New System.Drawing.Point(95, 7)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(36, 16)
        Me.lblTipo.TabIndex = 73
        Me.lblTipo.Text = "Tipo"
        '
        'cmbTipo
        '
        Me.cmbTipo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbTipo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTipo.FormattingEnabled = True
        Me.cmbTipo.Items.AddRange(New Object() {"Crédito", "Débito"})
        Me.cmbTipo.Location = New System.Drawing.Point(98, 26)
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(95, 24)
        Me.cmbTipo.TabIndex = 1
        '
        'lblDataOperacao
        '
        Me.lblDataOperacao.AutoSize = True
        Me.lblDataOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataOperacao.Location = New System.Drawing.Point(6, 7)
        Me.lblDataOperacao.Name = "lblDataOperacao"
        Me.lblDataOperacao.Size = New System.Drawing.Size(88, 16)
        Me.lblDataOperacao.TabIndex = 71
        Me.lblDataOperacao.Text = "Dt. Operação"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(718, 1)
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(20, 20)
        Me.txtID.TabIndex = 70
        Me.txtID.Visible = False
        '
        'txtMes
        '
        Me.txtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMes.Location = New System.Drawing.Point(472, 80)
        Me.txtMes.MaxLength = 2
        Me.txtMes.Name = "txtMes"
        Me.txtMes.Size = New System.Drawing.Size(25, 24)
        Me.txtMes.TabIndex = 7
        '
        'txtCodSubDivida
        '
        Me.txtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodSubDivida.Location = New System.Drawing.Point(578, 80)
        Me.txtCodSubDivida.MaxLength = 2
        Me.txtCodSubDivida.Name = "txtCodSubDivida"
        Me.txtCodSubDivida.Size = New System.Drawing.Size(29, 24)
        Me.txtCodSubDivida.TabIndex = 10
        '
        'lblCodSubDivida
        '
        Me.lblCodSubDivida.AutoSize = True
        Me.lblCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodSubDivida.Location = New System.Drawing.Point(580, 61)
        Me.lblCodSubDivida.Name = "lblCodSubDivida"
        Me.lblCodSubDivida.Size = New System.Drawing.Size(27, 16)
        Me.lblCodSubDivida.TabIndex = 64
        Me.lblCodSubDivida.Text = "SD"
        '
        'txtCodDivida
        '
        Me.txtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodDivida.Location = New System.Drawing.Point(543, 80)
        Me.txtCodDivida.MaxLength = 2
        Me.txtCodDivida.Name = "txtCodDivida"
        Me.txtCodDivida.Size = New System.Drawing.Size(25, 24)
        Me.txtCodDivida.TabIndex = 9
        '
        'lblCodDivida
        '
        Me.lblCodDivida.AutoSize = True
        Me.lblCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodDivida.Location = New System.Drawing.Point(550, 61)
        Me.lblCodDivida.Name = "lblCodDivida"
        Me.lblCodDivida.Size = New System.Drawing.Size(18, 16)
        Me.lblCodDivida.TabIndex = 63
        Me.lblCodDivida.Text = "D"
        '
        'txtParcela
        '
        Me.txtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParcela.Location = New System.Drawing.Point(509, 80)
        Me.txtParcela.MaxLength = 2
        Me.txtParcela.Name = "txtParcela"
        Me.txtParcela.Size = New System.Drawing.Size(24, 24)
        Me.txtParcela.TabIndex = 8
        '
        'lblParcela
        '
        Me.lblParcela.AutoSize = True
        Me.lblParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblParcela.Location = New System.Drawing.Point(503, 61)
        Me.lblParcela.Name = "lblParcela"
        Me.lblParcela.Size = New System.Drawing.Size(39, 16)
        Me.lblParcela.TabIndex = 62
        Me.lblParcela.Text = "Parc."
        '
        'lblMes
        '
        Me.lblMes.AutoSize = True
        Me.lblMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMes.Location = New System.Drawing.Point(470, 61)
        Me.lblMes.Name = "lblMes"
        Me.lblMes.Size = New System.Drawing.Size(34, 16)
        Me.lblMes.TabIndex = 61
        Me.lblMes.Text = "Mês"
        '
        'txtAno
        '
        Me.txtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAno.Location = New System.Drawing.Point(419, 80)
        Me.txtAno.MaxLength = 4
        Me.txtAno.Name = "txtAno"
        Me.txtAno.Size = New System.Drawing.Size(43, 24)
        Me.txtAno.TabIndex = 6
        '
        'lblAno
        '
        Me.lblAno.AutoSize = True
        Me.lblAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAno.Location = New System.Drawing.Point(416, 61)
        Me.lblAno.Name = "lblAno"
        Me.lblAno.Size = New System.Drawing.Size(32, 16)
        Me.lblAno.TabIndex = 60
        Me.lblAno.Text = "Ano"
        '
        'txtCadastro
        '
        Me.txtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCadastro.Location = New System.Drawing.Point(286, 80)
        Me.txtCadastro.MaxLength = 100
        Me.txtCadastro.Name = "txtCadastro"
        Me.txtCadastro.Size = New System.Drawing.Size(121, 24)
        Me.txtCadastro.TabIndex = 5
        '
        'lblCadastro
        '
        Me.lblCadastro.AutoSize = True
        Me.lblCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCadastro.Location = New System.Drawing.Point(285, 61)
        Me.lblCadastro.Name = "lblCadastro"
        Me.lblCadastro.Size = New System.Drawing.Size(63, 16)
        Me.lblCadastro.TabIndex = 59
        Me.lblCadastro.Text = "Cadastro"
        '
        'lblSistema
        '
        Me.lblSistema.AutoSize = True
        Me.lblSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSistema.Location = New System.Drawing.Point(6, 61)
        Me.lblSistema.Name = "lblSistema"
        Me.lblSistema.Size = New System.Drawing.Size(113, 16)
        Me.lblSistema.TabIndex = 36
        Me.lblSistema.Text = "Sistema (Módulo)"
        '
        'cmbSistema
        '
        Me.cmbSistema.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cmbSistema.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbSistema.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSistema.FormattingEnabled = True
        Me.cmbSistema.Location = New System.Drawing.Point(9, 80)
        Me.cmbSistema.Name = "cmbSistema"
        Me.cmbSistema.Size = New System.Drawing.Size(264, 24)
        Me.cmbSistema.TabIndex = 4
        '
        'cmbContribuinte
        '
        Me.cmbContribuinte.DropDownHeight = 200
        Me.cmbContribuinte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbContribuinte.FormattingEnabled = True
        Me.cmbContribuinte.IntegralHeight = False
        Me.cmbContribuinte.Location = New System.Drawing.Point(313, 26)
        Me.cmbContribuinte.Name = "cmbContribuinte"
        Me.cmbContribuinte.Size = New System.Drawing.Size(394, 24)
        Me.cmbContribuinte.TabIndex = 2
        '
        'txtContribuinte
        '
        Me.txtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContribuinte.Location = New System.Drawing.Point(207, 26)
        Me.txtContribuinte.MaxLength = 10
        Me.txtContribuinte.Name = "txtContribuinte"
        Me.txtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.txtContribuinte.TabIndex = 2
        '
        'lblContribuinte
        '
        Me.lblContribuinte.AutoSize = True
        Me.lblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContribuinte.Location = New System.Drawing.Point(204, 6)
        Me.lblContribuinte.Name = "lblContribuinte"
        Me.lblContribuinte.Size = New System.Drawing.Size(78, 16)
        Me.lblContribuinte.TabIndex = 34
        Me.lblContribuinte.Text = "Contribuinte"
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(713, 24)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 26)
        Me.btnImprimir.TabIndex = 3
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'FrmInclusaoDebitoCredito
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(757, 335)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ToolBotoes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInclusaoDebitoCredito"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inclusão Débito e Crédito"
        Me.ToolBotoes.ResumeLayout(False)
        Me.ToolBotoes.PerformLayout()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.PainelConsulta.ResumeLayout(False)
        CType(Me.GridConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolBotoes As System.Windows.Forms.ToolStrip
    Friend WithEvents BtNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAlterar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtCancela As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtUltimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtProximo As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtAnterior As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPrimeiro As System.Windows.Forms.ToolStripButton
    Friend WithEvents BtPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents txtMes As System.Windows.Forms.TextBox
    Friend WithEvents txtCodSubDivida As System.Windows.Forms.TextBox
    Friend WithEvents txtCodDivida As System.Windows.Forms.TextBox
    Friend WithEvents lblCodDivida As System.Windows.Forms.Label
    Friend WithEvents txtParcela As System.Windows.Forms.TextBox
    Friend WithEvents lblParcela As System.Windows.Forms.Label
    Friend WithEvents lblMes As System.Windows.Forms.Label
    Friend WithEvents txtAno As System.Windows.Forms.TextBox
    Friend WithEvents lblAno As System.Windows.Forms.Label
    Friend WithEvents txtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents lblCadastro As System.Windows.Forms.Label
    Friend WithEvents lblSistema As System.Windows.Forms.Label
    Friend WithEvents cmbSistema As System.Windows.Forms.ComboBox
    Friend WithEvents cmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents txtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents lblContribuinte As System.Windows.Forms.Label
    Friend WithEvents lblObservacao As System.Windows.Forms.Label
    Friend WithEvents txtValorCredito As System.Windows.Forms.TextBox
    Friend WithEvents lblValorCredito As System.Windows.Forms.Label
    Friend WithEvents txtValorPago As System.Windows.Forms.TextBox
    Friend WithEvents lblValorPago As System.Windows.Forms.Label
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents lblValor As System.Windows.Forms.Label
    Friend WithEvents txtDtCredito As System.Windows.Forms.TextBox
    Friend WithEvents lblDtCredito As System.Windows.Forms.Label
    Friend WithEvents txtPagamento As System.Windows.Forms.TextBox
    Friend WithEvents lblPagamento As System.Windows.Forms.Label
    Friend WithEvents txtVencimento As System.Windows.Forms.TextBox
    Friend WithEvents lblVencimento As System.Windows.Forms.Label
    Friend WithEvents txtNossoNumero As System.Windows.Forms.TextBox
    Friend WithEvents lblNossoNumero As System.Windows.Forms.Label
    Friend WithEvents lblTipo As System.Windows.Forms.Label
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataOperacao As System.Windows.Forms.Label
    Friend WithEvents txtObservacao As System.Windows.Forms.TextBox
    Friend WithEvents txtDataOperacao As System.Windows.Forms.TextBox
    Friend WithEvents lblCodSubDivida As System.Windows.Forms.Label
    Friend WithEvents dtpPagamento As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDtCredito As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents PainelConsulta As System.Windows.Forms.Panel
    Friend WithEvents GridConsulta As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
End Class
