<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsulta_Valores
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
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GridItens = New System.Windows.Forms.DataGridView()
        Me.seleciona = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.contribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cadastro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ano = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcela = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cddivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdsubdivida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vencimento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_pago = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pagamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.corrigido = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.divida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.parcelamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nossonumero = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cancelada = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ncertidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.najuizamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tipopagto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.data_inclusao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.certidao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.credito = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.banco = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_desconto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_correcao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_multa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_juros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.valor_outros = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame = New System.Windows.Forms.Panel()
        Me.ChLancamento = New System.Windows.Forms.CheckBox()
        Me.ChCDA = New System.Windows.Forms.CheckBox()
        Me.btnImprimir = New System.Windows.Forms.Button()
        Me.TxtCadastroFinal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxtNumeroCertidao = New System.Windows.Forms.TextBox()
        Me.TxtAnoCertidao = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtAnoFinal = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.LblDebito = New System.Windows.Forms.Label()
        Me.TxtConsulta = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupAtualiza = New System.Windows.Forms.GroupBox()
        Me.ChJuros = New System.Windows.Forms.CheckBox()
        Me.ChMulta = New System.Windows.Forms.CheckBox()
        Me.ChCorrecao = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtVencimento = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ChParcelamento = New System.Windows.Forms.CheckBox()
        Me.chdivida = New System.Windows.Forms.CheckBox()
        Me.RaReceber = New System.Windows.Forms.RadioButton()
        Me.RaPago = New System.Windows.Forms.RadioButton()
        Me.RaTodos = New System.Windows.Forms.RadioButton()
        Me.TxtMes = New System.Windows.Forms.TextBox()
        Me.TxtCodSubDivida = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtCodDivida = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtParcela = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtAno = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtCadastro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnParcelamento = New System.Windows.Forms.ComboBox()
        Me.CmbContribuinte = New System.Windows.Forms.ComboBox()
        Me.TxtContribuinte = New System.Windows.Forms.TextBox()
        Me.LblContribuinte = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtValorCorrigido = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtValor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtValorPago = New System.Windows.Forms.TextBox()
        Me.PainelDetalhar = New System.Windows.Forms.Panel()
        Me.TxtDescricao = New System.Windows.Forms.TextBox()
        Me.DataGridDetalhes = New System.Windows.Forms.DataGridView()
        Me.tributo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.desricao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.ch_sel = New System.Windows.Forms.CheckBox()
        Me.PictureCarregando = New System.Windows.Forms.PictureBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.pnDividaAtiva = New System.Windows.Forms.Panel()
        Me.pnDividaExercicio = New System.Windows.Forms.Panel()
        Me.pnParc = New System.Windows.Forms.Panel()
        Me.pnCDA = New System.Windows.Forms.Panel()
        Me.pnAjuizamento = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chexerc = New System.Windows.Forms.CheckBox()
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame.SuspendLayout()
        Me.GroupAtualiza.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PainelDetalhar.SuspendLayout()
        CType(Me.DataGridDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridItens
        '
        Me.GridItens.AllowUserToAddRows = False
        Me.GridItens.AllowUserToDeleteRows = False
        Me.GridItens.AllowUserToResizeColumns = False
        Me.GridItens.AllowUserToResizeRows = False
        Me.GridItens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridItens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.seleciona, Me.contribuinte, Me.sistema, Me.cadastro, Me.ano, Me.mes, Me.parcela, Me.cddivida, Me.cdsubdivida, Me.valor, Me.vencimento, Me.valor_pago, Me.pagamento, Me.corrigido, Me.divida, Me.parcelamento, Me.nossonumero, Me.cancelada, Me.ncertidao, Me.najuizamento, Me.tipopagto, Me.data_inclusao, Me.certidao, Me.credito, Me.banco, Me.valor_desconto, Me.valor_correcao, Me.valor_multa, Me.valor_juros, Me.valor_outros})
        Me.GridItens.Location = New System.Drawing.Point(3, 192)
        Me.GridItens.MultiSelect = False
        Me.GridItens.Name = "GridItens"
        Me.GridItens.RowHeadersVisible = False
        Me.GridItens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridItens.Size = New System.Drawing.Size(764, 243)
        Me.GridItens.TabIndex = 116
        '
        'seleciona
        '
        Me.seleciona.HeaderText = "S"
        Me.seleciona.Name = "seleciona"
        Me.seleciona.Width = 25
        '
        'contribuinte
        '
        Me.contribuinte.HeaderText = "Contrib."
        Me.contribuinte.Name = "contribuinte"
        Me.contribuinte.ReadOnly = True
        Me.contribuinte.Width = 60
        '
        'sistema
        '
        Me.sistema.HeaderText = "Sistema"
        Me.sistema.Name = "sistema"
        Me.sistema.ReadOnly = True
        Me.sistema.Width = 50
        '
        'cadastro
        '
        Me.cadastro.HeaderText = "Cadastro/Guia"
        Me.cadastro.Name = "cadastro"
        Me.cadastro.ReadOnly = True
        Me.cadastro.Width = 90
        '
        'ano
        '
        Me.ano.HeaderText = "Ano"
        Me.ano.Name = "ano"
        Me.ano.ReadOnly = True
        Me.ano.Width = 40
        '
        'mes
        '
        Me.mes.HeaderText = "Mês"
        Me.mes.Name = "mes"
        Me.mes.ReadOnly = True
        Me.mes.Width = 30
        '
        'parcela
        '
        Me.parcela.HeaderText = "Parcela"
        Me.parcela.Name = "parcela"
        Me.parcela.ReadOnly = True
        Me.parcela.Width = 50
        '
        'cddivida
        '
        Me.cddivida.HeaderText = "D"
        Me.cddivida.Name = "cddivida"
        Me.cddivida.ReadOnly = True
        Me.cddivida.ToolTipText = "0 - Dívida do Exercício / 1 - Parcelada / 2 - Reparcelada 3 - Reparcela..."
        Me.cddivida.Width = 30
        '
        'cdsubdivida
        '
        Me.cdsubdivida.HeaderText = "SB"
        Me.cdsubdivida.Name = "cdsubdivida"
        Me.cdsubdivida.ReadOnly = True
        Me.cdsubdivida.Width = 30
        '
        'valor
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor.DefaultCellStyle = DataGridViewCellStyle17
        Me.valor.HeaderText = "Valor"
        Me.valor.Name = "valor"
        Me.valor.ReadOnly = True
        Me.valor.Width = 70
        '
        'vencimento
        '
        Me.vencimento.HeaderText = "Vencimento"
        Me.vencimento.Name = "vencimento"
        Me.vencimento.ReadOnly = True
        Me.vencimento.Width = 75
        '
        'valor_pago
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.valor_pago.DefaultCellStyle = DataGridViewCellStyle18
        Me.valor_pago.HeaderText = "Vlr. Pago"
        Me.valor_pago.Name = "valor_pago"
        Me.valor_pago.ReadOnly = True
        Me.valor_pago.Width = 75
        '
        'pagamento
        '
        Me.pagamento.HeaderText = "Pagamento"
        Me.pagamento.Name = "pagamento"
        Me.pagamento.ReadOnly = True
        Me.pagamento.Width = 75
        '
        'corrigido
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.corrigido.DefaultCellStyle = DataGridViewCellStyle19
        Me.corrigido.HeaderText = "Vlr. Corrigido"
        Me.corrigido.Name = "corrigido"
        Me.corrigido.ReadOnly = True
        Me.corrigido.Width = 90
        '
        'divida
        '
        Me.divida.HeaderText = "Dívida"
        Me.divida.Name = "divida"
        Me.divida.ReadOnly = True
        Me.divida.Width = 80
        '
        'parcelamento
        '
        Me.parcelamento.HeaderText = "Parcelado em"
        Me.parcelamento.Name = "parcelamento"
        Me.parcelamento.ReadOnly = True
        '
        'nossonumero
        '
        Me.nossonumero.HeaderText = "Nosso Número"
        Me.nossonumero.Name = "nossonumero"
        Me.nossonumero.ReadOnly = True
        '
        'cancelada
        '
        Me.cancelada.HeaderText = "Cancelada"
        Me.cancelada.Name = "cancelada"
        Me.cancelada.ReadOnly = True
        '
        'ncertidao
        '
        Me.ncertidao.HeaderText = "N.º Certidão"
        Me.ncertidao.Name = "ncertidao"
        '
        'najuizamento
        '
        Me.najuizamento.HeaderText = "N.º Ajuizamento"
        Me.najuizamento.Name = "najuizamento"
        Me.najuizamento.Width = 120
        '
        'tipopagto
        '
        Me.tipopagto.HeaderText = "Tipo Baixa:"
        Me.tipopagto.Name = "tipopagto"
        '
        'data_inclusao
        '
        Me.data_inclusao.HeaderText = "Data Inclusão"
        Me.data_inclusao.Name = "data_inclusao"
        '
        'certidao
        '
        Me.certidao.HeaderText = "Certidão N.º"
        Me.certidao.Name = "certidao"
        '
        'credito
        '
        Me.credito.HeaderText = "Data do Crédito"
        Me.credito.Name = "credito"
        '
        'banco
        '
        Me.banco.HeaderText = "Cód. Banco."
        Me.banco.Name = "banco"
        '
        'valor_desconto
        '
        Me.valor_desconto.HeaderText = "valor_desconto"
        Me.valor_desconto.Name = "valor_desconto"
        Me.valor_desconto.Visible = False
        '
        'valor_correcao
        '
        Me.valor_correcao.HeaderText = "valor_correcao"
        Me.valor_correcao.Name = "valor_correcao"
        Me.valor_correcao.Visible = False
        '
        'valor_multa
        '
        Me.valor_multa.HeaderText = "valor_multa"
        Me.valor_multa.Name = "valor_multa"
        Me.valor_multa.Visible = False
        '
        'valor_juros
        '
        Me.valor_juros.HeaderText = "valor_juros"
        Me.valor_juros.Name = "valor_juros"
        Me.valor_juros.Visible = False
        '
        'valor_outros
        '
        Me.valor_outros.HeaderText = "valor_outros"
        Me.valor_outros.Name = "valor_outros"
        Me.valor_outros.Visible = False
        '
        'Frame
        '
        Me.Frame.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Frame.Controls.Add(Me.ChLancamento)
        Me.Frame.Controls.Add(Me.ChCDA)
        Me.Frame.Controls.Add(Me.btnImprimir)
        Me.Frame.Controls.Add(Me.TxtCadastroFinal)
        Me.Frame.Controls.Add(Me.Label18)
        Me.Frame.Controls.Add(Me.TxtNumeroCertidao)
        Me.Frame.Controls.Add(Me.TxtAnoCertidao)
        Me.Frame.Controls.Add(Me.Label19)
        Me.Frame.Controls.Add(Me.TxtAnoFinal)
        Me.Frame.Controls.Add(Me.Label16)
        Me.Frame.Controls.Add(Me.LblDebito)
        Me.Frame.Controls.Add(Me.TxtConsulta)
        Me.Frame.Controls.Add(Me.Label14)
        Me.Frame.Controls.Add(Me.GroupAtualiza)
        Me.Frame.Controls.Add(Me.Button1)
        Me.Frame.Controls.Add(Me.GroupBox1)
        Me.Frame.Controls.Add(Me.TxtMes)
        Me.Frame.Controls.Add(Me.TxtCodSubDivida)
        Me.Frame.Controls.Add(Me.Label8)
        Me.Frame.Controls.Add(Me.TxtCodDivida)
        Me.Frame.Controls.Add(Me.Label7)
        Me.Frame.Controls.Add(Me.TxtParcela)
        Me.Frame.Controls.Add(Me.Label6)
        Me.Frame.Controls.Add(Me.Label5)
        Me.Frame.Controls.Add(Me.TxtAno)
        Me.Frame.Controls.Add(Me.Label4)
        Me.Frame.Controls.Add(Me.TxtCadastro)
        Me.Frame.Controls.Add(Me.Label3)
        Me.Frame.Controls.Add(Me.Label1)
        Me.Frame.Controls.Add(Me.pnParcelamento)
        Me.Frame.Controls.Add(Me.CmbContribuinte)
        Me.Frame.Controls.Add(Me.TxtContribuinte)
        Me.Frame.Controls.Add(Me.LblContribuinte)
        Me.Frame.Location = New System.Drawing.Point(3, 4)
        Me.Frame.Name = "Frame"
        Me.Frame.Size = New System.Drawing.Size(764, 183)
        Me.Frame.TabIndex = 0
        '
        'ChLancamento
        '
        Me.ChLancamento.AutoSize = True
        Me.ChLancamento.Location = New System.Drawing.Point(660, 93)
        Me.ChLancamento.Name = "ChLancamento"
        Me.ChLancamento.Size = New System.Drawing.Size(38, 17)
        Me.ChLancamento.TabIndex = 5
        Me.ChLancamento.Text = "La"
        Me.ChLancamento.UseVisualStyleBackColor = True
        Me.ChLancamento.Visible = False
        '
        'ChCDA
        '
        Me.ChCDA.AutoSize = True
        Me.ChCDA.Location = New System.Drawing.Point(8, 162)
        Me.ChCDA.Name = "ChCDA"
        Me.ChCDA.Size = New System.Drawing.Size(148, 17)
        Me.ChCDA.TabIndex = 79
        Me.ChCDA.Text = "Não Houve Emissão CDA"
        Me.ChCDA.UseVisualStyleBackColor = True
        '
        'btnImprimir
        '
        Me.btnImprimir.Image = My.Resources.Resources.pesquisa
        Me.btnImprimir.Location = New System.Drawing.Point(409, 23)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(25, 25)
        Me.btnImprimir.TabIndex = 78
        Me.btnImprimir.UseVisualStyleBackColor = True
        '
        'TxtCadastroFinal
        '
        Me.TxtCadastroFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastroFinal.Location = New System.Drawing.Point(117, 75)
        Me.TxtCadastroFinal.MaxLength = 0
        Me.TxtCadastroFinal.Name = "TxtCadastroFinal"
        Me.TxtCadastroFinal.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastroFinal.TabIndex = 5
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(116, 56)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(95, 16)
        Me.Label18.TabIndex = 77
        Me.Label18.Text = "Cadastro Final"
        '
        'TxtNumeroCertidao
        '
        Me.TxtNumeroCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtNumeroCertidao.Location = New System.Drawing.Point(48, 130)
        Me.TxtNumeroCertidao.MaxLength = 10
        Me.TxtNumeroCertidao.Name = "TxtNumeroCertidao"
        Me.TxtNumeroCertidao.Size = New System.Drawing.Size(49, 24)
        Me.TxtNumeroCertidao.TabIndex = 13
        '
        'TxtAnoCertidao
        '
        Me.TxtAnoCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoCertidao.Location = New System.Drawing.Point(8, 130)
        Me.TxtAnoCertidao.MaxLength = 4
        Me.TxtAnoCertidao.Name = "TxtAnoCertidao"
        Me.TxtAnoCertidao.Size = New System.Drawing.Size(38, 24)
        Me.TxtAnoCertidao.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(5, 111)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(108, 16)
        Me.Label19.TabIndex = 75
        Me.Label19.Text = "Ano\N.º Certidão"
        '
        'TxtAnoFinal
        '
        Me.TxtAnoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAnoFinal.Location = New System.Drawing.Point(277, 75)
        Me.TxtAnoFinal.MaxLength = 4
        Me.TxtAnoFinal.Name = "TxtAnoFinal"
        Me.TxtAnoFinal.Size = New System.Drawing.Size(43, 24)
        Me.TxtAnoFinal.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(274, 56)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 16)
        Me.Label16.TabIndex = 72
        Me.Label16.Text = "Ano F."
        '
        'LblDebito
        '
        Me.LblDebito.AutoSize = True
        Me.LblDebito.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDebito.Location = New System.Drawing.Point(573, 135)
        Me.LblDebito.Name = "LblDebito"
        Me.LblDebito.Size = New System.Drawing.Size(137, 16)
        Me.LblDebito.TabIndex = 69
        Me.LblDebito.Text = "Débitos em Aberto"
        '
        'TxtConsulta
        '
        Me.TxtConsulta.Location = New System.Drawing.Point(661, 3)
        Me.TxtConsulta.Name = "TxtConsulta"
        Me.TxtConsulta.Size = New System.Drawing.Size(20, 20)
        Me.TxtConsulta.TabIndex = 70
        Me.TxtConsulta.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(528, 135)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(48, 16)
        Me.Label14.TabIndex = 68
        Me.Label14.Text = "Status:"
        '
        'GroupAtualiza
        '
        Me.GroupAtualiza.Controls.Add(Me.ChJuros)
        Me.GroupAtualiza.Controls.Add(Me.ChMulta)
        Me.GroupAtualiza.Controls.Add(Me.ChCorrecao)
        Me.GroupAtualiza.Controls.Add(Me.Label12)
        Me.GroupAtualiza.Controls.Add(Me.TxtVencimento)
        Me.GroupAtualiza.Enabled = False
        Me.GroupAtualiza.Location = New System.Drawing.Point(115, 117)
        Me.GroupAtualiza.Name = "GroupAtualiza"
        Me.GroupAtualiza.Size = New System.Drawing.Size(411, 43)
        Me.GroupAtualiza.TabIndex = 67
        Me.GroupAtualiza.TabStop = False
        '
        'ChJuros
        '
        Me.ChJuros.AutoSize = True
        Me.ChJuros.Checked = True
        Me.ChJuros.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChJuros.Location = New System.Drawing.Point(353, 17)
        Me.ChJuros.Name = "ChJuros"
        Me.ChJuros.Size = New System.Drawing.Size(51, 17)
        Me.ChJuros.TabIndex = 36
        Me.ChJuros.Text = "Juros"
        Me.ChJuros.UseVisualStyleBackColor = True
        '
        'ChMulta
        '
        Me.ChMulta.AutoSize = True
        Me.ChMulta.Checked = True
        Me.ChMulta.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChMulta.Location = New System.Drawing.Point(295, 17)
        Me.ChMulta.Name = "ChMulta"
        Me.ChMulta.Size = New System.Drawing.Size(52, 17)
        Me.ChMulta.TabIndex = 35
        Me.ChMulta.Text = "Multa"
        Me.ChMulta.UseVisualStyleBackColor = True
        '
        'ChCorrecao
        '
        Me.ChCorrecao.AutoSize = True
        Me.ChCorrecao.Checked = True
        Me.ChCorrecao.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChCorrecao.Location = New System.Drawing.Point(223, 17)
        Me.ChCorrecao.Name = "ChCorrecao"
        Me.ChCorrecao.Size = New System.Drawing.Size(69, 17)
        Me.ChCorrecao.TabIndex = 34
        Me.ChCorrecao.Text = "Correção"
        Me.ChCorrecao.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(9, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 16)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Atualizar até:"
        '
        'TxtVencimento
        '
        Me.TxtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtVencimento.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtVencimento.Location = New System.Drawing.Point(95, 13)
        Me.TxtVencimento.Name = "TxtVencimento"
        Me.TxtVencimento.Size = New System.Drawing.Size(119, 24)
        Me.TxtVencimento.TabIndex = 32
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.pesquisa
        Me.Button1.Location = New System.Drawing.Point(710, 61)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 44)
        Me.Button1.TabIndex = 14
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ChParcelamento)
        Me.GroupBox1.Controls.Add(Me.chdivida)
        Me.GroupBox1.Controls.Add(Me.RaReceber)
        Me.GroupBox1.Controls.Add(Me.RaPago)
        Me.GroupBox1.Controls.Add(Me.RaTodos)
        Me.GroupBox1.Location = New System.Drawing.Point(474, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 64)
        Me.GroupBox1.TabIndex = 65
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Classificações"
        '
        'ChParcelamento
        '
        Me.ChParcelamento.AutoSize = True
        Me.ChParcelamento.Location = New System.Drawing.Point(89, 42)
        Me.ChParcelamento.Name = "ChParcelamento"
        Me.ChParcelamento.Size = New System.Drawing.Size(91, 17)
        Me.ChParcelamento.TabIndex = 4
        Me.ChParcelamento.Text = "Parcelamento"
        Me.ChParcelamento.UseVisualStyleBackColor = True
        '
        'chdivida
        '
        Me.chdivida.AutoSize = True
        Me.chdivida.Location = New System.Drawing.Point(6, 42)
        Me.chdivida.Name = "chdivida"
        Me.chdivida.Size = New System.Drawing.Size(83, 17)
        Me.chdivida.TabIndex = 3
        Me.chdivida.Text = "Divida Ativa"
        Me.chdivida.UseVisualStyleBackColor = True
        '
        'RaReceber
        '
        Me.RaReceber.AutoSize = True
        Me.RaReceber.Checked = True
        Me.RaReceber.Location = New System.Drawing.Point(136, 17)
        Me.RaReceber.Name = "RaReceber"
        Me.RaReceber.Size = New System.Drawing.Size(75, 17)
        Me.RaReceber.TabIndex = 2
        Me.RaReceber.TabStop = True
        Me.RaReceber.Text = "à Receber"
        Me.RaReceber.UseVisualStyleBackColor = True
        '
        'RaPago
        '
        Me.RaPago.AutoSize = True
        Me.RaPago.Location = New System.Drawing.Point(71, 17)
        Me.RaPago.Name = "RaPago"
        Me.RaPago.Size = New System.Drawing.Size(55, 17)
        Me.RaPago.TabIndex = 1
        Me.RaPago.Text = "Pagos"
        Me.RaPago.UseVisualStyleBackColor = True
        '
        'RaTodos
        '
        Me.RaTodos.AutoSize = True
        Me.RaTodos.Location = New System.Drawing.Point(6, 17)
        Me.RaTodos.Name = "RaTodos"
        Me.RaTodos.Size = New System.Drawing.Size(55, 17)
        Me.RaTodos.TabIndex = 0
        Me.RaTodos.Text = "Todos"
        Me.RaTodos.UseVisualStyleBackColor = True
        '
        'TxtMes
        '
        Me.TxtMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtMes.Location = New System.Drawing.Point(325, 75)
        Me.TxtMes.MaxLength = 2
        Me.TxtMes.Name = "TxtMes"
        Me.TxtMes.Size = New System.Drawing.Size(31, 24)
        Me.TxtMes.TabIndex = 8
        '
        'TxtCodSubDivida
        '
        Me.TxtCodSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodSubDivida.Location = New System.Drawing.Point(436, 75)
        Me.TxtCodSubDivida.MaxLength = 10
        Me.TxtCodSubDivida.Name = "TxtCodSubDivida"
        Me.TxtCodSubDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodSubDivida.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(438, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 16)
        Me.Label8.TabIndex = 64
        Me.Label8.Text = "SD"
        '
        'TxtCodDivida
        '
        Me.TxtCodDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCodDivida.Location = New System.Drawing.Point(399, 75)
        Me.TxtCodDivida.MaxLength = 10
        Me.TxtCodDivida.Name = "TxtCodDivida"
        Me.TxtCodDivida.Size = New System.Drawing.Size(31, 24)
        Me.TxtCodDivida.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(406, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(18, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "D"
        '
        'TxtParcela
        '
        Me.TxtParcela.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtParcela.Location = New System.Drawing.Point(362, 75)
        Me.TxtParcela.MaxLength = 10
        Me.TxtParcela.Name = "TxtParcela"
        Me.TxtParcela.Size = New System.Drawing.Size(31, 24)
        Me.TxtParcela.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(356, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Parc."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(323, 56)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 16)
        Me.Label5.TabIndex = 61
        Me.Label5.Text = "Mês"
        '
        'TxtAno
        '
        Me.TxtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtAno.Location = New System.Drawing.Point(228, 75)
        Me.TxtAno.MaxLength = 4
        Me.TxtAno.Name = "TxtAno"
        Me.TxtAno.Size = New System.Drawing.Size(43, 24)
        Me.TxtAno.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(225, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 16)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Ano Ini."
        '
        'TxtCadastro
        '
        Me.TxtCadastro.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCadastro.Location = New System.Drawing.Point(7, 75)
        Me.TxtCadastro.MaxLength = 0
        Me.TxtCadastro.Name = "TxtCadastro"
        Me.TxtCadastro.Size = New System.Drawing.Size(106, 24)
        Me.TxtCadastro.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 16)
        Me.Label3.TabIndex = 59
        Me.Label3.Text = "Cadastro Ini."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(437, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Sistema (Módulo)"
        '
        'pnParcelamento
        '
        Me.pnParcelamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.pnParcelamento.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.pnParcelamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.pnParcelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnParcelamento.FormattingEnabled = True
        Me.pnParcelamento.Location = New System.Drawing.Point(440, 23)
        Me.pnParcelamento.Name = "pnParcelamento"
        Me.pnParcelamento.Size = New System.Drawing.Size(264, 24)
        Me.pnParcelamento.TabIndex = 3
        '
        'CmbContribuinte
        '
        Me.CmbContribuinte.DropDownHeight = 200
        Me.CmbContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbContribuinte.FormattingEnabled = True
        Me.CmbContribuinte.IntegralHeight = False
        Me.CmbContribuinte.Location = New System.Drawing.Point(114, 24)
        Me.CmbContribuinte.Name = "CmbContribuinte"
        Me.CmbContribuinte.Size = New System.Drawing.Size(292, 24)
        Me.CmbContribuinte.TabIndex = 2
        '
        'TxtContribuinte
        '
        Me.TxtContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtContribuinte.Location = New System.Drawing.Point(7, 24)
        Me.TxtContribuinte.MaxLength = 10
        Me.TxtContribuinte.Name = "TxtContribuinte"
        Me.TxtContribuinte.Size = New System.Drawing.Size(104, 24)
        Me.TxtContribuinte.TabIndex = 1
        '
        'LblContribuinte
        '
        Me.LblContribuinte.AutoSize = True
        Me.LblContribuinte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblContribuinte.Location = New System.Drawing.Point(4, 4)
        Me.LblContribuinte.Name = "LblContribuinte"
        Me.LblContribuinte.Size = New System.Drawing.Size(78, 16)
        Me.LblContribuinte.TabIndex = 34
        Me.LblContribuinte.Text = "Contribuinte"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(160, 459)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 130
        Me.Label15.Text = "Valor Corrigido"
        '
        'TxtValorCorrigido
        '
        Me.TxtValorCorrigido.Enabled = False
        Me.TxtValorCorrigido.Location = New System.Drawing.Point(155, 474)
        Me.TxtValorCorrigido.MaxLength = 15
        Me.TxtValorCorrigido.Name = "TxtValorCorrigido"
        Me.TxtValorCorrigido.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorCorrigido.TabIndex = 129
        Me.TxtValorCorrigido.Text = "0,00"
        Me.TxtValorCorrigido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(118, 459)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 128
        Me.Label11.Text = "Valor"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(0, 477)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 127
        Me.Label10.Text = "Totalização"
        '
        'TxtValor
        '
        Me.TxtValor.Enabled = False
        Me.TxtValor.Location = New System.Drawing.Point(69, 474)
        Me.TxtValor.MaxLength = 15
        Me.TxtValor.Name = "TxtValor"
        Me.TxtValor.Size = New System.Drawing.Size(80, 20)
        Me.TxtValor.TabIndex = 126
        Me.TxtValor.Text = "0,00"
        Me.TxtValor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(262, 459)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Valor Pago"
        '
        'TxtValorPago
        '
        Me.TxtValorPago.Enabled = False
        Me.TxtValorPago.Location = New System.Drawing.Point(241, 474)
        Me.TxtValorPago.MaxLength = 15
        Me.TxtValorPago.Name = "TxtValorPago"
        Me.TxtValorPago.Size = New System.Drawing.Size(80, 20)
        Me.TxtValorPago.TabIndex = 131
        Me.TxtValorPago.Text = "0,00"
        Me.TxtValorPago.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PainelDetalhar
        '
        Me.PainelDetalhar.BackColor = System.Drawing.Color.Blue
        Me.PainelDetalhar.Controls.Add(Me.TxtDescricao)
        Me.PainelDetalhar.Controls.Add(Me.DataGridDetalhes)
        Me.PainelDetalhar.Location = New System.Drawing.Point(206, 191)
        Me.PainelDetalhar.Name = "PainelDetalhar"
        Me.PainelDetalhar.Size = New System.Drawing.Size(485, 220)
        Me.PainelDetalhar.TabIndex = 136
        Me.PainelDetalhar.Visible = False
        '
        'TxtDescricao
        '
        Me.TxtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDescricao.Location = New System.Drawing.Point(6, 162)
        Me.TxtDescricao.MaxLength = 0
        Me.TxtDescricao.Multiline = True
        Me.TxtDescricao.Name = "TxtDescricao"
        Me.TxtDescricao.Size = New System.Drawing.Size(472, 53)
        Me.TxtDescricao.TabIndex = 114
        '
        'DataGridDetalhes
        '
        Me.DataGridDetalhes.AllowUserToAddRows = False
        Me.DataGridDetalhes.AllowUserToDeleteRows = False
        Me.DataGridDetalhes.AllowUserToResizeColumns = False
        Me.DataGridDetalhes.AllowUserToResizeRows = False
        Me.DataGridDetalhes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridDetalhes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tributo, Me.desricao, Me.DataGridViewTextBoxColumn1})
        Me.DataGridDetalhes.Location = New System.Drawing.Point(6, 6)
        Me.DataGridDetalhes.MultiSelect = False
        Me.DataGridDetalhes.Name = "DataGridDetalhes"
        Me.DataGridDetalhes.ReadOnly = True
        Me.DataGridDetalhes.RowHeadersVisible = False
        Me.DataGridDetalhes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridDetalhes.Size = New System.Drawing.Size(472, 152)
        Me.DataGridDetalhes.TabIndex = 113
        '
        'tributo
        '
        Me.tributo.HeaderText = "Tributo"
        Me.tributo.Name = "tributo"
        Me.tributo.ReadOnly = True
        Me.tributo.Width = 60
        '
        'desricao
        '
        Me.desricao.HeaderText = ""
        Me.desricao.Name = "desricao"
        Me.desricao.ReadOnly = True
        Me.desricao.Width = 270
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn1.HeaderText = "Valor"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Size = New System.Drawing.Size(771, 498)
        Me.ShapeContainer2.TabIndex = 140
        Me.ShapeContainer2.TabStop = False
        '
        'ch_sel
        '
        Me.ch_sel.AutoSize = True
        Me.ch_sel.Checked = True
        Me.ch_sel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_sel.Location = New System.Drawing.Point(3, 437)
        Me.ch_sel.Name = "ch_sel"
        Me.ch_sel.Size = New System.Drawing.Size(44, 17)
        Me.ch_sel.TabIndex = 141
        Me.ch_sel.Text = "Sel."
        Me.ch_sel.UseVisualStyleBackColor = True
        '
        'PictureCarregando
        '
        Me.PictureCarregando.ErrorImage = Nothing
        Me.PictureCarregando.Image = My.Resources.Resources.Carregando
        Me.PictureCarregando.Location = New System.Drawing.Point(329, 228)
        Me.PictureCarregando.Name = "PictureCarregando"
        Me.PictureCarregando.Size = New System.Drawing.Size(81, 75)
        Me.PictureCarregando.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureCarregando.TabIndex = 137
        Me.PictureCarregando.TabStop = False
        Me.PictureCarregando.Visible = False
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.detalhar
        Me.Button4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button4.Location = New System.Drawing.Point(607, 464)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(77, 30)
        Me.Button4.TabIndex = 135
        Me.Button4.Text = "Detalhar"
        Me.Button4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.ico_imprimir2
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.Location = New System.Drawing.Point(690, 464)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(77, 30)
        Me.Button3.TabIndex = 134
        Me.Button3.Text = "Imprimir"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.limpar
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button2.Location = New System.Drawing.Point(524, 464)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 30)
        Me.Button2.TabIndex = 133
        Me.Button2.Text = "Limpar"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button2.UseVisualStyleBackColor = True
        '
        'pnDividaAtiva
        '
        Me.pnDividaAtiva.Location = New System.Drawing.Point(447, 438)
        Me.pnDividaAtiva.Name = "pnDividaAtiva"
        Me.pnDividaAtiva.Size = New System.Drawing.Size(14, 14)
        Me.pnDividaAtiva.TabIndex = 143
        '
        'pnDividaExercicio
        '
        Me.pnDividaExercicio.Location = New System.Drawing.Point(338, 438)
        Me.pnDividaExercicio.Name = "pnDividaExercicio"
        Me.pnDividaExercicio.Size = New System.Drawing.Size(14, 14)
        Me.pnDividaExercicio.TabIndex = 144
        '
        'pnParc
        '
        Me.pnParc.Location = New System.Drawing.Point(529, 438)
        Me.pnParc.Name = "pnParc"
        Me.pnParc.Size = New System.Drawing.Size(14, 14)
        Me.pnParc.TabIndex = 145
        '
        'pnCDA
        '
        Me.pnCDA.Location = New System.Drawing.Point(616, 438)
        Me.pnCDA.Name = "pnCDA"
        Me.pnCDA.Size = New System.Drawing.Size(14, 14)
        Me.pnCDA.TabIndex = 145
        '
        'pnAjuizamento
        '
        Me.pnAjuizamento.Location = New System.Drawing.Point(690, 438)
        Me.pnAjuizamento.Name = "pnAjuizamento"
        Me.pnAjuizamento.Size = New System.Drawing.Size(14, 14)
        Me.pnAjuizamento.TabIndex = 145
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(705, 439)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 12)
        Me.Label13.TabIndex = 80
        Me.Label13.Text = "Ajuizamento"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(631, 439)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 12)
        Me.Label17.TabIndex = 146
        Me.Label17.Text = "Com CDA"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(544, 439)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(62, 12)
        Me.Label20.TabIndex = 147
        Me.Label20.Text = "Parcelamento"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(462, 439)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(57, 12)
        Me.Label21.TabIndex = 148
        Me.Label21.Text = "Dívida Ativa"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(353, 439)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 12)
        Me.Label22.TabIndex = 149
        Me.Label22.Text = "Dívida do Exercício"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(281, 439)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 12)
        Me.Label23.TabIndex = 80
        Me.Label23.Text = "Legenda: "
        '
        'chexerc
        '
        Me.chexerc.AutoSize = True
        Me.chexerc.Location = New System.Drawing.Point(447, 472)
        Me.chexerc.Name = "chexerc"
        Me.chexerc.Size = New System.Drawing.Size(76, 17)
        Me.chexerc.TabIndex = 150
        Me.chexerc.Text = "AC. Exerc."
        Me.chexerc.UseVisualStyleBackColor = True
        '
        'FrmConsulta_Valores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(771, 498)
        Me.Controls.Add(Me.chexerc)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.pnDividaExercicio)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.pnAjuizamento)
        Me.Controls.Add(Me.pnCDA)
        Me.Controls.Add(Me.pnParc)
        Me.Controls.Add(Me.pnDividaAtiva)
        Me.Controls.Add(Me.ch_sel)
        Me.Controls.Add(Me.PictureCarregando)
        Me.Controls.Add(Me.PainelDetalhar)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtValorPago)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.TxtValorCorrigido)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TxtValor)
        Me.Controls.Add(Me.GridItens)
        Me.Controls.Add(Me.Frame)
        Me.Controls.Add(Me.ShapeContainer2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmConsulta_Valores"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CONSULTA - Consulta de Valores"
        CType(Me.GridItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame.ResumeLayout(False)
        Me.Frame.PerformLayout()
        Me.GroupAtualiza.ResumeLayout(False)
        Me.GroupAtualiza.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PainelDetalhar.ResumeLayout(False)
        Me.PainelDetalhar.PerformLayout()
        CType(Me.DataGridDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureCarregando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridItens As System.Windows.Forms.DataGridView
    Friend WithEvents Frame As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtMes As System.Windows.Forms.TextBox
    Friend WithEvents TxtCodSubDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtCodDivida As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtParcela As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastro As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnParcelamento As System.Windows.Forms.ComboBox
    Friend WithEvents CmbContribuinte As System.Windows.Forms.ComboBox
    Friend WithEvents TxtContribuinte As System.Windows.Forms.TextBox
    Friend WithEvents LblContribuinte As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtValorCorrigido As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtValor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtValorPago As System.Windows.Forms.TextBox
    Friend WithEvents RaReceber As System.Windows.Forms.RadioButton
    Friend WithEvents RaPago As System.Windows.Forms.RadioButton
    Friend WithEvents RaTodos As System.Windows.Forms.RadioButton
    Friend WithEvents GroupAtualiza As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtVencimento As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChJuros As System.Windows.Forms.CheckBox
    Friend WithEvents ChMulta As System.Windows.Forms.CheckBox
    Friend WithEvents ChCorrecao As System.Windows.Forms.CheckBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PainelDetalhar As System.Windows.Forms.Panel
    Friend WithEvents DataGridDetalhes As System.Windows.Forms.DataGridView
    Friend WithEvents tributo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents desricao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureCarregando As System.Windows.Forms.PictureBox
    Friend WithEvents LblDebito As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TxtConsulta As System.Windows.Forms.TextBox
    Friend WithEvents chdivida As System.Windows.Forms.CheckBox
    Friend WithEvents ch_sel As System.Windows.Forms.CheckBox
    Friend WithEvents TxtAnoFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ChParcelamento As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumeroCertidao As System.Windows.Forms.TextBox
    Friend WithEvents TxtAnoCertidao As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtCadastroFinal As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents ChCDA As System.Windows.Forms.CheckBox
    Friend WithEvents pnDividaAtiva As System.Windows.Forms.Panel
    Friend WithEvents pnDividaExercicio As System.Windows.Forms.Panel
    Friend WithEvents pnParc As System.Windows.Forms.Panel
    Friend WithEvents pnCDA As System.Windows.Forms.Panel
    Friend WithEvents pnAjuizamento As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents chexerc As System.Windows.Forms.CheckBox
    Friend WithEvents seleciona As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents contribuinte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sistema As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cadastro As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ano As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents parcela As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cddivida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cdsubdivida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vencimento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_pago As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pagamento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents corrigido As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents divida As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents parcelamento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nossonumero As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cancelada As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ncertidao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents najuizamento As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tipopagto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents data_inclusao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents certidao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents credito As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents banco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_desconto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_correcao As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_multa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_juros As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents valor_outros As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChLancamento As System.Windows.Forms.CheckBox
End Class
